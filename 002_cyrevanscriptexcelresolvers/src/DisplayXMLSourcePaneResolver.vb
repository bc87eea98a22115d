' Lets scripts call DisplayXMLSourcePane on an Excel application object, either with no argument
' or with one XmlMap argument. The class is exported through MEF as an IElementResolver.
' InitializeMetadata builds the single action, attaches its one declared parameter, and then
' registers it. Execute picks the call form from the number of parameters on the accessor.
' ResultTypeIds reports the empty type even though Execute hands back the application result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DisplayXMLSourcePaneResolver
    Inherits AbstractExcelResolver

#Region "MEF Export"
    Protected Overrides Sub InitializeMetadata()
        Dim action_display_xml_source_pane As New action_application_displayxmlsourcepane(ResolverActionAttributes.None)
        ' Declares the one optional-position parameter, named XmlMap and typed with ObjectType.Id;
        ' the meaning of the False argument is defined by ElementResolverParameter.
        Dim v As New ElementResolverParameter("XmlMap", ObjectType.Id, False)
        action_display_xml_source_pane.Add(v)
        ' The parameter is added before the action is registered, so the action is already
        ' complete when it enters _actions.
        _actions.Add(action_display_xml_source_pane)
    End Sub
#End Region

#Region "actions"
    Public Class action_application_displayxmlsourcepane
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The result id is EmptyType.Id, the same value ResultTypeIds returns below.
            MyBase.New("application", attributes, ExcelApplicationType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only application-typed previous results are accepted.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' With no parameters, the method is invoked without arguments and the application
            ' result is returned for further chaining.
            If accessor.Has0Params Then
                Dim p = accessor.prev.result.Obj
                p.DisplayXMLSourcePane()
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim p = accessor.prev.result.Obj
                ' With one parameter, the raw accessor.param1 is converted by
                ' ScriptUtils.ParseAccessorParam before it is passed to the method.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                p.DisplayXMLSourcePane(p1)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            ' When the accessor has neither zero nor one parameter, neither branch runs, so
            ' resolved is not set and accessor.result is returned as it already was.
            Return accessor.result
        End Function
    End Class

#End Region

#Region "overrides"

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DisplayXMLSourcePane"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Resolver id, also returned by TypeId.
            Return "excel.displayxmlsourcepane"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "displayxmlsourcepane"
        End Get
    End Property

#End Region

End Class
