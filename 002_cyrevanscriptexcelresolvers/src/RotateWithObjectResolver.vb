' Maps the RotateWithObject setting of a fill format to a script element that can be read or
' assigned. One action is registered, matched when the previous result's type ID is
' ExcelFillFormatType.ID. Reads wrap the value as an OfficeMsoTriStateType result, which comes
' from the imported office namespace rather than the common one. Writes store a string-converted
' value and leave the fill format as the chain's result.
Imports System
Imports System.ComponentModel.Composition
Imports Microsoft.VisualBasic
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class RotateWithObjectResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' FillFormat.RotateWithObject (Type: MsoTriState)
        Dim action_fillformat_rotatewithobject As New action_fillformat_rotatewithobject(Nothing)
        _actions.Add(action_fillformat_rotatewithobject)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "RotateWithObject"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return _
                ExcelFillFormatType.ID
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Result type from the office script library; the cyrevan.script.office import is
            ' needed for this type and OfficeMsoTriStateType.
            Return _
                OfficeMsoTriStateType.ID
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.rotatewithobject"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "rotatewithobject"
        End Get
    End Property

    Public Class action_fillformat_rotatewithobject
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("fillformat", attributes, ExcelFillFormatType.ID, OfficeMsoTriStateType.ID)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope, context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFillFormatType.ID Then
                Return True
            Else
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope, context As ElementContext,
                                          accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The script value is read from anyVal, converted with CStr and passed through
                ' UndoubleQuotes before it is assigned to the subject.
                Dim value As String = CStr(accessor.value.anyVal)
                value = ScriptUtils.UndoubleQuotes(value)
                Dim subject = accessor.prev.result.Obj
                subject.RotateWithObject = value
                ' Returns the fill format itself, so the chain continues from the subject rather
                ' than from the assigned value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim [property] = subject.RotateWithObject
                ' Wraps the read value under the tri-state result type, matching the result type
                ' ID given to the base constructor.
                accessor.result = OfficeMsoTriStateType.Result([property])
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
