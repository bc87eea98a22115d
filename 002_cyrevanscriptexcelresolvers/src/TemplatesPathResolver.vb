''' <summary>
''' Lets scripts read the application's TemplatesPath as a string element. Composition finds the
''' class through its Export attribute, and InitializeMetadata registers one action. That action
''' accepts only a previous result typed as an Excel application, reads the property from that
''' result's object and hands it on as a string result.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class TemplatesPathResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The single action is created with 0 as its attributes and kept in the inherited _actions
        ' list.
        Dim a1 = New action_application_templatespath(0)
        _actions.Add(a1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TemplatesPath"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.templatespath"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "templatespath"
        End Get
    End Property

    Class action_application_templatespath
        Inherits cyrevan.script.common.ElementResolverAction

        Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The subject and result type ids given to the base action mirror SubjectTypeIds and
            ' ResultTypeIds above.
            MyBase.New("application", attributes, ExcelApplicationType.Id, cyrevan.script.common.StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' There is no isSettingValue branch, so every call reads the property, including one made
        ''' while a value is being set.
        ''' </summary>
        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim val = obj.TemplatesPath
            ' Replacing accessor.result means the chain continues from the string, not from the
            ' application object.
            accessor.result = cyrevan.script.common.StringType.Result(val)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
