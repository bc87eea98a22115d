' Exposes a script element that reads or writes the ConstrainNumeric setting of an Excel
' application object. The class is exported through MEF as an IElementResolver. InitializeMetadata
' registers one nested action, and the id properties advertise which subject and result types the
' element works with. At run time the action first checks that the previous element in the chain
' produced an Excel application. It then either assigns the script's Boolean or reads the property
' back as a Boolean result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class ConstrainNumericResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action's constructor repeats the same subject and result ids that SubjectTypeIds and
        ' ResultTypeIds return, so both places must change together for the advertised types to
        ' match what CanHandle tests.
        Dim action As New action_application_constrainnumeric(0)
        Me._actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ConstrainNumeric"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.constrainnumeric"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constrainnumeric"
        End Get
    End Property

    Class action_application_constrainnumeric
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Matching uses the exact type id of the previous element's result, so an application
            ' reached any other way, such as through an untyped object result, is refused.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The Boolean is turned into text with CStr, giving "True" or "False", then passed
                ' through ScriptUtils.UndoubleQuotes, so the late-bound assignment receives a
                ' String that late binding must convert.
                Dim argStr As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim subj As Object = accessor.prev.result.Obj
                subj.ConstrainNumeric = argStr
                ' After an assignment the chain's result stays the application itself rather than
                ' the assigned value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subj As Object = accessor.prev.result.Obj
                Dim result = subj.ConstrainNumeric()
                ' Reads go through late binding on Object, and whatever comes back is wrapped with
                ' BooleanType.Result.
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
