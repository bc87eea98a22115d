' Exposes a script element named CTPFactoryAvailable for values of the custom task pane consumer
' type. Applied to such a value, it forwards one argument to that object's CTPFactoryAvailable
' method and yields an empty result. The class is exported through MEF as an IElementResolver, so
' a composition container can discover it. InitializeMetadata builds the single action and its
' parameter list, and the type attribute properties give the subject and result type ids. At run
' time CanHandle checks the preceding element's type id, and Execute reads the subject and the
' first parameter from the same accessor, then writes the result back onto it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

#Region "ICustomTaskPaneConsumer interface"
#Region "resolver declaration"
<Export(GetType(IElementResolver))>
Public Class CTPFactoryAvailableResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Add available actions
        Dim action As action_icustomtaskpaneconsumer_ctpfactoryavailable = New action_icustomtaskpaneconsumer_ctpfactoryavailable(0)
        Dim _param As ElementResolverParameter
        ' The single CTPFactoryInst parameter is declared with the factory type id. Execute reads
        ' it by position as param1, so it must stay the first parameter added.
        _param = New ElementResolverParameter("CTPFactoryInst", OfficeICTPFactoryType.Id, False)
        action.Add(_param)
        _actions.Add(action)
    End Sub

#Region "type attributes"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "CTPFactoryAvailable"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeICustomTaskPaneConsumerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "office.ctpfactoryavailable"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "ctpfactoryavailable"
        End Get
    End Property
#End Region

#Region "resolver actions"
    Public Class action_icustomtaskpaneconsumer_ctpfactoryavailable
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("icustomtaskpaneconsumer", attributes, OfficeICustomTaskPaneConsumerType.Id, EmptyType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id on the previous element's result is compared; the object itself is
            ' not inspected.
            Return accessor.prev.result.TypeId = OfficeICustomTaskPaneConsumerType.Id
        End Function

        Public Overloads Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim _office As Object = accessor.prev.result.Obj
            Dim paramCTPFactoryInst As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' The call is late-bound on Object, so the member is found at run time, and a subject
            ' that lacks it raises an exception here rather than at compile time.
            _office.CTPFactoryAvailable(paramCTPFactoryInst)
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
#End Region
#End Region
