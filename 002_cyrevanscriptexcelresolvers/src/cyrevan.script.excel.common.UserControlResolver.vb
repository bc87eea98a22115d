' Exposes the UserControl flag of the application object as a Boolean script element that can be
' read and written. InitializeMetadata registers one nested action. Its CanHandle accepts only an
' application result from the previous step. Execute reads or writes the flag through late binding
' on that object. A read produces a BooleanType result. A write hands back the application itself,
' so later steps of the chain still have it.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class UserControlResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' The action is registered with no ElementResolverParameter entries; the value to write
        ' comes from accessor.value.
        _actions.Add(New action_application_usercontrol(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "UserControl"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared type id string that TypeId also returns, available without an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.usercontrol"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return UserControlResolver.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "usercontrol"
        End Get
    End Property

    Public Class action_application_usercontrol
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a previous result with the application type id is accepted; anything else, such
            ' as a workbook, returns False.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The Boolean argument is converted to text with CStr first, so False is handed
                ' over as "False".
                Dim pval As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim sj As Object = accessor.prev.result.Obj
                ' sj is an Object, so this set is late-bound and resolved on the runtime
                ' application object.
                sj.UserControl = pval


                ' The application is kept as the result of a write instead of the flag, so the
                ' chain continues on it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim sj As Object = accessor.prev.result.Obj
                Dim returnVal As Object = sj.UserControl

                ' A read wraps the flag as a BooleanType result, consistent with ResultTypeIds.
                accessor.result = BooleanType.Result(returnVal)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
