' Stand-in for the AutoCAD .NET API (Autodesk.AutoCAD.DatabaseServices), which cannot be had
' here: an in-memory drawing with its symbol tables, layouts and entities, and transactions that
' undo what they changed unless they are committed. Only the members that the plug-in calls.
Imports System.Reflection
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.Runtime
Imports AcadException = Autodesk.AutoCAD.Runtime.Exception

Namespace Autodesk.AutoCAD.DatabaseServices

    Public Enum OpenMode
        ForRead = 0
        ForWrite = 1
    End Enum

    Public NotInheritable Class HostApplicationServices
        Public Shared Property WorkingDatabase As Database
    End Class

    Public Structure ObjectId
        Friend ReadOnly Target As DBObject

        Friend Sub New(target As DBObject)
            Me.Target = target
        End Sub

        Public Shared ReadOnly Property Null As ObjectId
            Get
                Return New ObjectId
            End Get
        End Property

        Public ReadOnly Property IsNull As Boolean
            Get
                Return Target Is Nothing
            End Get
        End Property

        Public ReadOnly Property ObjectClass As RXClass
            Get
                Return RXObject.GetClass(Target.GetType())
            End Get
        End Property

        ''' <summary>Opens the object in the database's open transaction.</summary>
        Public Function GetObject(mode As OpenMode) As DBObject
            ' With no open transaction, TopTransaction is Nothing and this stub throws
            ' NullReferenceException, where AutoCAD throws its own Runtime.Exception for the
            ' missing transaction.
            Return Target.Db.TransactionManager.TopTransaction.GetObject(Me, mode)
        End Function
    End Structure

    Public Class ObjectIdCollection
        Inherits System.Collections.ObjectModel.Collection(Of ObjectId)
    End Class

    Public Class TypedValue
        Public Sub New(typeCode As Short, value As Object)
            Me.TypeCode = typeCode
            Me.Value = value
        End Sub

        Public ReadOnly Property TypeCode As Short
        Public ReadOnly Property Value As Object
    End Class

    Public Class ResultBuffer
        Private ReadOnly mValues As TypedValue()

        Public Sub New(ParamArray values As TypedValue())
            mValues = values
        End Sub

        Public Function AsArray() As TypedValue()
            Return mValues
        End Function
    End Class

    Public Class TransactionManager
        Private ReadOnly mOpen As New List(Of Transaction)

        Public Function StartTransaction() As Transaction
            Dim tr As New Transaction(Me)
            mOpen.Add(tr)
            Return tr
        End Function

        Public ReadOnly Property TopTransaction As Transaction
            Get
                Return mOpen.LastOrDefault()
            End Get
        End Property

        Friend Sub Remove(tr As Transaction)
            mOpen.Remove(tr)
        End Sub
    End Class

    ''' <summary>
    ''' Keeps the state each object had before this transaction first changed it. Commit hands those
    ''' states to the enclosing transaction; Abort, or Dispose without Commit, puts them back.
    ''' </summary>
    Public Class Transaction
        Implements IDisposable

        Private ReadOnly mManager As TransactionManager
        Private ReadOnly mSaved As New Dictionary(Of DBObject, DBObject)
        Private mEnded As Boolean

        Friend Sub New(manager As TransactionManager)
            mManager = manager
        End Sub

        Public Function GetObject(id As ObjectId, mode As OpenMode) As DBObject
            Return GetObject(id, mode, False)
        End Function

        Public Function GetObject(id As ObjectId, mode As OpenMode, openErased As Boolean) As DBObject
            If id.IsNull Then Throw New AcadException(ErrorStatus.NullObjectId)
            If id.Target.IsErased AndAlso Not openErased Then Throw New AcadException(ErrorStatus.WasErased)
            If mode = OpenMode.ForWrite Then id.Target.UpgradeOpen()
            Return id.Target
        End Function

        Friend Sub Remember(obj As DBObject, state As DBObject)
            If Not mSaved.ContainsKey(obj) Then mSaved.Add(obj, state)
        End Sub

        Public Sub Commit()
            Finish(True)
        End Sub

        Public Sub Abort()
            Finish(False)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Finish(False)
        End Sub

        Private Sub Finish(keep As Boolean)
            If mEnded Then Return
            mEnded = True
            mManager.Remove(Me)
            Dim outer As Transaction = mManager.TopTransaction
            For Each saved In mSaved
                If Not keep Then
                    saved.Key.Restore(saved.Value)
                ElseIf outer IsNot Nothing Then
                    outer.Remember(saved.Key, saved.Value)
                End If
                saved.Key.WriteEnabled = False
            Next
        End Sub
    End Class

    Public MustInherit Class DBObject
        Inherits RXObject
        Implements IDisposable

        Friend Db As Database
        Friend Owner As DBObject
        Friend WriteEnabled As Boolean
        Private mErased As Boolean

        Public ReadOnly Property ObjectId As ObjectId
            Get
                Return New ObjectId(Me)
            End Get
        End Property

        Public ReadOnly Property IsErased As Boolean
            Get
                Return mErased
            End Get
        End Property

        ''' <summary>
        ''' Always Nothing in this stub for every object but a viewport, whereas an AutoCAD object
        ''' returns whatever extended data is attached to it.
        ''' </summary>
        Public Overridable ReadOnly Property XData As ResultBuffer
            Get
                Return Nothing
            End Get
        End Property

        Public Sub UpgradeOpen()
            CheckOpenForWrite()
            WriteEnabled = True
        End Sub

        Public Sub DowngradeOpen()
            WriteEnabled = False
        End Sub

        Public Sub [Erase]()
            AssertWriteEnabled()
            CheckErase()
            mErased = True
        End Sub

        Protected Overridable Sub CheckOpenForWrite()
        End Sub

        Protected Overridable Sub CheckErase()
        End Sub

        ''' <summary>Refuses a change to an object not open for write, and saves its state first.</summary>
        Protected Sub AssertWriteEnabled()
            If Not WriteEnabled Then Throw New AcadException(ErrorStatus.NotOpenForWrite)
            Dim tr As Transaction = Db.TransactionManager.TopTransaction
            If tr IsNot Nothing Then tr.Remember(Me, DirectCast(MemberwiseClone(), DBObject))
        End Sub

        Friend Sub Restore(state As DBObject)
            Dim t As Type = state.GetType()
            While t IsNot Nothing
                For Each f In t.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                    f.SetValue(Me, f.GetValue(state))
                Next
                t = t.BaseType
            End While
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class Database
        Friend ReadOnly Blocks As New BlockTable
        Friend ReadOnly Layers As New LayerTable
        Friend ReadOnly Linetypes As New LinetypeTable
        Friend ReadOnly TextStyles As New TextStyleTable
        Friend ReadOnly Layouts As New DBDictionary

        ''' <summary>A new drawing: layer 0, the three basic line types, text style Standard and Model.</summary>
        Friend Sub New(fileName As String)
            OriginalFileName = fileName
            For Each obj As DBObject In {Blocks, Layers, Linetypes, TextStyles, Layouts}
                obj.Db = Me
            Next
            Linetypes.Add(New LinetypeTableRecord, "ByBlock")
            Linetypes.Add(New LinetypeTableRecord, "ByLayer")
            Dim continuous = Linetypes.Add(New LinetypeTableRecord, "Continuous")
            Layers.Add(New LayerTableRecord With {.LinetypeRecord = continuous}, "0")
            TextStyles.Add(New TextStyleTableRecord, "Standard")
            AddLayout("Model")
        End Sub

        Public ReadOnly Property OriginalFileName As String
        Public ReadOnly Property TransactionManager As New TransactionManager

        Public ReadOnly Property BlockTableId As ObjectId
            Get
                Return Blocks.ObjectId
            End Get
        End Property

        Public ReadOnly Property LayerTableId As ObjectId
            Get
                Return Layers.ObjectId
            End Get
        End Property

        Public ReadOnly Property LinetypeTableId As ObjectId
            Get
                Return Linetypes.ObjectId
            End Get
        End Property

        Public ReadOnly Property TextStyleTableId As ObjectId
            Get
                Return TextStyles.ObjectId
            End Get
        End Property

        Public ReadOnly Property LayoutDictionaryId As ObjectId
            Get
                Return Layouts.ObjectId
            End Get
        End Property

        ''' <summary>Every viewport on every layout.</summary>
        Public Function GetViewports(bGetPaperspaceVports As Boolean) As ObjectIdCollection
            Dim ids As New ObjectIdCollection
            For Each btr As BlockTableRecord In Blocks.Live()
                If btr.IsLayout Then
                    For Each vp In btr.Live().OfType(Of Viewport)()
                        ids.Add(vp.ObjectId)
                    Next
                End If
            Next
            Return ids
        End Function

        Friend Function AddLayout(name As String) As BlockTableRecord
            Dim spaceName As String = If(name = "Model", BlockTableRecord.ModelSpace, "*Paper_Space" & If(Layouts.Items.Count = 1, "", (Layouts.Items.Count - 2).ToString()))
            Dim btr As New BlockTableRecord
            Blocks.Add(btr, spaceName)
            Dim lay As New Layout With {.Db = Me, .mLayoutName = name, .Space = btr}
            btr.LayoutRecord = lay
            Layouts.Items.Add(lay)
            Return btr
        End Function

        Friend Function AllEntities() As IEnumerable(Of Entity)
            Return Blocks.Live().Cast(Of BlockTableRecord).SelectMany(Function(b) b.Live())
        End Function
    End Class

    Public MustInherit Class SymbolTable
        Inherits DBObject
        Implements IEnumerable

        Friend ReadOnly Records As New List(Of SymbolTableRecord)

        Public Function Has(name As String) As Boolean
            Return Find(name) IsNot Nothing
        End Function

        Default Public ReadOnly Property Item(name As String) As ObjectId
            Get
                Dim rec As SymbolTableRecord = Find(name)
                If rec Is Nothing Then Throw New AcadException(ErrorStatus.KeyNotFound)
                Return rec.ObjectId
            End Get
        End Property

        Friend Function Find(name As String) As SymbolTableRecord
            Return Live().FirstOrDefault(Function(r) String.Equals(r.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>The record of that name, made when the table lacks it.</summary>
        Friend Function Named(name As String, make As Func(Of SymbolTableRecord)) As SymbolTableRecord
            Return If(Find(name), Add(make(), name))
        End Function

        Friend Function Add(rec As SymbolTableRecord, name As String) As SymbolTableRecord
            rec.Db = Db
            rec.Owner = Me
            rec.mName = name
            Records.Add(rec)
            Return rec
        End Function

        Friend Function Live() As List(Of SymbolTableRecord)
            Return Records.Where(Function(r) Not r.IsErased).ToList()
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Live().Select(Function(r) r.ObjectId).GetEnumerator()
        End Function
    End Class

    Public Class BlockTable
        Inherits SymbolTable
    End Class

    Public Class LayerTable
        Inherits SymbolTable
    End Class

    Public Class LinetypeTable
        Inherits SymbolTable
    End Class

    Public Class TextStyleTable
        Inherits SymbolTable
    End Class

    Public MustInherit Class SymbolTableRecord
        Inherits DBObject

        Friend mName As String

        Public Property Name As String
            Get
                Return mName
            End Get
            Set(value As String)
                AssertWriteEnabled()
                ' Only a blank name is refused in this stub; AutoCAD also refuses a name that
                ' another record of the same table already has.
                If String.IsNullOrWhiteSpace(value) Then Throw New AcadException(ErrorStatus.InvalidInput)
                mName = value
            End Set
        End Property

        ''' <summary>A symbol from an external reference, named "XREF|NAME".</summary>
        Public ReadOnly Property IsDependent As Boolean
            Get
                ' This stub takes a '|' in the name as dependence; AutoCAD reads it from the
                ' record's own xref-dependent flag.
                Return mName.Contains("|")
            End Get
        End Property
    End Class

    Public Class LayerTableRecord
        Inherits SymbolTableRecord

        Friend Locked As Boolean
        Friend LinetypeRecord As LinetypeTableRecord
    End Class

    Public Class LinetypeTableRecord
        Inherits SymbolTableRecord

        ''' <summary>The basic line types, and one that a layer or an entity uses, cannot be erased.</summary>
        Protected Overrides Sub CheckErase()
            If {"BYBLOCK", "BYLAYER", "CONTINUOUS"}.Contains(Name.ToUpperInvariant()) OrElse
               Db.Layers.Live().Cast(Of LayerTableRecord).Any(Function(l) l.LinetypeRecord Is Me) OrElse
               Db.AllEntities().Any(Function(e) e.LinetypeRecord Is Me) Then
                Throw New AcadException(ErrorStatus.ObjectIsReferenced)
            End If
        End Sub
    End Class

    Public Class TextStyleTableRecord
        Inherits SymbolTableRecord
    End Class

    Public Class BlockTableRecord
        Inherits SymbolTableRecord
        Implements IEnumerable

        Public Const ModelSpace As String = "*Model_Space"

        Friend ReadOnly Entities As New List(Of Entity)
        Friend LayoutRecord As Layout

        Public ReadOnly Property IsLayout As Boolean
            Get
                Return LayoutRecord IsNot Nothing
            End Get
        End Property

        Public ReadOnly Property LayoutId As ObjectId
            Get
                Return If(LayoutRecord Is Nothing, ObjectId.Null, LayoutRecord.ObjectId)
            End Get
        End Property

        Friend Sub Append(ent As Entity)
            ent.Db = Db
            ent.Owner = Me
            Entities.Add(ent)
        End Sub

        Friend Function Live() As List(Of Entity)
            Return Entities.Where(Function(e) Not e.IsErased).ToList()
        End Function

        ''' <summary>The references to this block, in any layout or block.</summary>
        Public Function GetBlockReferenceIds(directOnly As Boolean, forceValidity As Boolean) As ObjectIdCollection
            ' Both arguments are ignored here, and only references whose definition is this very
            ' block are returned. AutoCAD, given directOnly False, also returns references through
            ' nested blocks.
            Dim ids As New ObjectIdCollection
            For Each br In Db.AllEntities().OfType(Of BlockReference)().Where(Function(r) r.Definition Is Me)
                ids.Add(br.ObjectId)
            Next
            Return ids
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Live().Select(Function(e) e.ObjectId).GetEnumerator()
        End Function
    End Class

    Public Class Layout
        Inherits DBObject

        Friend mLayoutName As String
        Friend Space As BlockTableRecord

        Public Property LayoutName As String
            Get
                Return mLayoutName
            End Get
            Set(value As String)
                AssertWriteEnabled()
                mLayoutName = value
            End Set
        End Property

        Public ReadOnly Property BlockTableRecordId As ObjectId
            Get
                Return Space.ObjectId
            End Get
        End Property
    End Class

    Public Structure DBDictionaryEntry
        Public ReadOnly Property Key As String
        Public ReadOnly Property Value As ObjectId

        Friend Sub New(key As String, value As ObjectId)
            Me.Key = key
            Me.Value = value
        End Sub
    End Structure

    ''' <summary>The layout dictionary, its keys the layouts' names.</summary>
    Public Class DBDictionary
        Inherits DBObject
        Implements IEnumerable

        Friend ReadOnly Items As New List(Of Layout)

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.Where(Function(l) Not l.IsErased).Select(Function(l) New DBDictionaryEntry(l.LayoutName, l.ObjectId)).ToList().GetEnumerator()
        End Function
    End Class

    Public MustInherit Class Entity
        Inherits DBObject

        Friend ColorValue As Color = Color.FromColorIndex(ColorMethod.ByAci, 256)
        Friend LayerRecord As LayerTableRecord
        Friend LinetypeRecord As LinetypeTableRecord

        Public Property Color As Color
            Get
                Return ColorValue
            End Get
            Set(value As Color)
                AssertWriteEnabled()
                ColorValue = value
            End Set
        End Property

        Public Property Layer As String
            Get
                Return LayerRecord.Name
            End Get
            Set(value As String)
                AssertWriteEnabled()
                Dim rec = Db.Layers.Find(value)
                If rec Is Nothing Then Throw New AcadException(ErrorStatus.KeyNotFound)
                LayerRecord = rec
            End Set
        End Property

        Public Property Linetype As String
            Get
                Return LinetypeRecord.Name
            End Get
            Set(value As String)
                AssertWriteEnabled()
                Dim rec = Db.Linetypes.Find(value)
                If rec Is Nothing Then Throw New AcadException(ErrorStatus.KeyNotFound)
                LinetypeRecord = rec
            End Set
        End Property

        ''' <summary>The block or layout that holds the entity.</summary>
        Public ReadOnly Property BlockId As ObjectId
            Get
                Return Owner.ObjectId
            End Get
        End Property

        Protected Overrides Sub CheckOpenForWrite()
            If LayerRecord.Locked Then Throw New AcadException(ErrorStatus.OnLockedLayer)
        End Sub
    End Class

    Public Class Line
        Inherits Entity
    End Class

    Public Class Circle
        Inherits Entity
    End Class

    Public Class DBPoint
        Inherits Entity
    End Class

    Public Class DBText
        Inherits Entity

        Friend mTextString As String = ""
        Friend mHeight As Double = 2.5
        Friend mWidthFactor As Double = 1
        Friend StyleRecord As TextStyleTableRecord

        Public Property TextString As String
            Get
                Return mTextString
            End Get
            Set(value As String)
                AssertWriteEnabled()
                mTextString = value
            End Set
        End Property

        Public Property Height As Double
            Get
                Return mHeight
            End Get
            Set(value As Double)
                AssertWriteEnabled()
                mHeight = value
            End Set
        End Property

        Public Property WidthFactor As Double
            Get
                Return mWidthFactor
            End Get
            Set(value As Double)
                AssertWriteEnabled()
                mWidthFactor = value
            End Set
        End Property

        Public Property TextStyleId As ObjectId
            Get
                Return StyleRecord.ObjectId
            End Get
            Set(value As ObjectId)
                AssertWriteEnabled()
                StyleRecord = TextStyleOf(value)
            End Set
        End Property

        Public ReadOnly Property TextStyleName As String
            Get
                Return StyleRecord.Name
            End Get
        End Property

        Friend Shared Function TextStyleOf(id As ObjectId) As TextStyleTableRecord
            Dim rec = TryCast(id.Target, TextStyleTableRecord)
            If rec Is Nothing OrElse rec.IsErased Then Throw New AcadException(ErrorStatus.WrongObjectType)
            Return rec
        End Function
    End Class

    Public Class AttributeReference
        Inherits DBText

        Friend mTag As String

        Public ReadOnly Property Tag As String
            Get
                Return mTag
            End Get
        End Property
    End Class

    Public Class MText
        Inherits Entity

        Friend mContents As String = ""
        Friend mTextHeight As Double = 2.5
        Friend StyleRecord As TextStyleTableRecord

        Public Property Contents As String
            Get
                Return mContents
            End Get
            Set(value As String)
                AssertWriteEnabled()
                mContents = value
            End Set
        End Property

        Public Property TextHeight As Double
            Get
                Return mTextHeight
            End Get
            Set(value As Double)
                AssertWriteEnabled()
                mTextHeight = value
            End Set
        End Property

        Public Property TextStyleId As ObjectId
            Get
                Return StyleRecord.ObjectId
            End Get
            Set(value As ObjectId)
                AssertWriteEnabled()
                StyleRecord = DBText.TextStyleOf(value)
            End Set
        End Property
    End Class

    Public Class AttributeCollection
        Implements IEnumerable

        Friend ReadOnly Items As New List(Of AttributeReference)

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.Where(Function(a) Not a.IsErased).Select(Function(a) a.ObjectId).ToList().GetEnumerator()
        End Function
    End Class

    Public Class BlockReference
        Inherits Entity

        Friend Definition As BlockTableRecord
        Friend ReadOnly Attributes As New AttributeCollection

        Public ReadOnly Property Name As String
            Get
                Return Definition.Name
            End Get
        End Property

        Public ReadOnly Property BlockTableRecord As ObjectId
            Get
                Return Definition.ObjectId
            End Get
        End Property

        Public ReadOnly Property AttributeCollection As AttributeCollection
            Get
                Return Attributes
            End Get
        End Property
    End Class

    ''' <summary>A paper-space viewport: Height on paper, ViewHeight in the model.</summary>
    Public Class Viewport
        Inherits Entity

        Friend mHeight As Double
        Friend mViewHeight As Double
        Friend mOn As Boolean = True

        Public Property Height As Double
            Get
                Return mHeight
            End Get
            Set(value As Double)
                AssertWriteEnabled()
                mHeight = value
            End Set
        End Property

        Public Property ViewHeight As Double
            Get
                Return mViewHeight
            End Get
            Set(value As Double)
                AssertWriteEnabled()
                mViewHeight = value
            End Set
        End Property

        Public Property [On] As Boolean
            Get
                Return mOn
            End Get
            Set(value As Boolean)
                AssertWriteEnabled()
                mOn = value
            End Set
        End Property

        ''' <summary>
        ''' Empty here; in AutoCAD it redraws the viewport after its view has been changed.
        ''' </summary>
        Public Sub UpdateDisplay()
        End Sub

        ''' <summary>The "ACAD" MVIEW values in AutoCAD's order; index 7 is the view height.</summary>
        Public Overrides ReadOnly Property XData As ResultBuffer
            Get
                ' Only index 7 follows the viewport; the other values are fixed, and AutoCAD keeps
                ' many more MVIEW values after the view height.
                Return New ResultBuffer(New TypedValue(1001, "ACAD"), New TypedValue(1000, "MVIEW"),
                                        New TypedValue(1002, "{"), New TypedValue(1070, CShort(16)),
                                        New TypedValue(1010, New Double() {0, 0, 0}), New TypedValue(1010, New Double() {0, 0, 1}),
                                        New TypedValue(1040, 0.0), New TypedValue(1040, mViewHeight),
                                        New TypedValue(1002, "}"))
            End Get
        End Property
    End Class

    Public NotInheritable Class SymbolUtilityServices
        Public Const LinetypeByLayerName As String = "ByLayer"

        Public Shared Function GetLinetypeByLayerId(db As Database) As ObjectId
            Return db.Linetypes("ByLayer")
        End Function

        Public Shared Function GetLinetypeByBlockId(db As Database) As ObjectId
            Return db.Linetypes("ByBlock")
        End Function

        Public Shared Function GetLinetypeContinuousId(db As Database) As ObjectId
            Return db.Linetypes("Continuous")
        End Function
    End Class

End Namespace
