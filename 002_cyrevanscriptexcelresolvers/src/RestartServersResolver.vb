' Exposes a script element that calls RestartServers on an RTD object and evaluates to the empty
' result. The class is exported via MEF as an IElementResolver, and its InitializeMetadata
' registers one nested action. The resolver's metadata properties name the RTD type as subject and
' the empty type as result. The action runs only when the preceding element's result is an RTD
' object, and it invokes the method on the object that result wraps.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
   Public Class RestartServersResolver
       Inherits AbstractExcelResolver

       Public Sub New()
       End Sub

       Protected Overrides Sub InitializeMetadata()
           'mapping actions
           Dim action = New action_rtd_restartservers(New ResolverActionAttributes())
           ' This single action is the only route into the resolver, so a subject other than RTD
           ' is never handled here.
           _actions.Add(action)
       End Sub

       Public Overrides ReadOnly Property Name() As String
           Get
               Return "RestartServers"
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds() As String
           Get
               Return ExcelRTDType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds() As String
           Get
               Return cyrevan.script.common.EmptyType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id() As String
           Get
               ' Id is shared so it can be read without an instance; TypeId simply forwards to it.
               Return "excel.restartservers"
           End Get
       End Property

       Public Overrides ReadOnly Property TypeId() As String
           Get
               Return Id
           End Get
       End Property

       Public Overrides ReadOnly Property ImageKeys() As String
           Get
               Return "restartservers"
           End Get
       End Property

       Public Class action_rtd_restartservers
           Inherits ElementResolverAction

           Public Sub New(ByVal attributes As ResolverActionAttributes)
               MyBase.New("rtd", attributes, ExcelRTDType.Id, cyrevan.script.common.EmptyType.Id)
           End Sub

           Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
               ' Type check on the preceding result; an element producing some other type will not
               ' be handled by this action.
               Return accessor.prev.result.TypeId = ExcelRTDType.Id
           End Function

           Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
               Dim subject = accessor.prev.result.Obj
               subject.RestartServers()
               ' The method call has no value to pass on, so the element evaluates to the empty
               ' result and is marked resolved.
               accessor.result = EmptyType.Result()
               accessor.resolved = True
               Return accessor.result
           End Function
       End Class
   End Class
