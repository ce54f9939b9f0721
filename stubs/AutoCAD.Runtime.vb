' Stand-in for the AutoCAD .NET API (Autodesk.AutoCAD.Runtime and .Colors), which cannot be had
' here: class names, the error a failed operation throws and the colours of entities, with only
' the members that the plug-in calls.
Namespace Autodesk.AutoCAD.Runtime

    Public Enum ErrorStatus
        OK = 0
        KeyNotFound
        NullObjectId
        WasErased
        NotOpenForWrite
        OnLockedLayer
        LayerLocked
        ObjectIsReferenced
        InvalidInput
        WrongObjectType
    End Enum

    Public Class Exception
        Inherits System.Exception

        Public Sub New(status As ErrorStatus)
            MyBase.New(status.ToString())
            ErrorStatus = status
        End Sub

        Public ReadOnly Property ErrorStatus As ErrorStatus
    End Class

    Public Class RXClass
        Friend Sub New(name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String
    End Class

    Public Class RXObject
        ''' <summary>The class of a managed type, named "AcDb" and the type's name.</summary>
        Public Shared Function GetClass(type As Type) As RXClass
            Return New RXClass("AcDb" & type.Name)
        End Function
    End Class

End Namespace

Namespace Autodesk.AutoCAD.Colors

    Public Enum ColorMethod
        ByLayer = 192
        ByBlock = 193
        ByColor = 194
        ByAci = 195
    End Enum

    ''' <summary>An ACI colour: 256 is ByLayer and 0 is ByBlock.</summary>
    Public NotInheritable Class Color
        Private ReadOnly mIndex As Short

        Private Sub New(index As Short)
            mIndex = index
        End Sub

        Public Shared Function FromColorIndex(colorMethod As ColorMethod, colorIndex As Short) As Color
            Select Case colorMethod
                Case ColorMethod.ByLayer
                    Return New Color(256)
                Case ColorMethod.ByBlock
                    Return New Color(0)
                Case Else
                    Return New Color(colorIndex)
            End Select
        End Function

        Public ReadOnly Property IsByLayer As Boolean
            Get
                Return mIndex = 256
            End Get
        End Property

        Public Overrides Function ToString() As String
            Select Case mIndex
                Case 256
                    Return "BYLAYER"
                Case 0
                    Return "BYBLOCK"
                Case Else
                    Return mIndex.ToString()
            End Select
        End Function
    End Class

End Namespace
