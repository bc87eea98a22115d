' Exposes the ReturnWhenDone property of a routing slip as a script element that can be read or
' written. InitializeMetadata registers one nested action. Its CanHandle accepts the element only
' when the preceding result has the routing slip type id. Execute then chooses between assigning
' and reading based on accessor.isSettingValue. Both paths set resolved, but they produce
' different results: an assignment yields the routing slip, while a read yields a Boolean.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
   Public Class ReturnWhenDoneResolver
       Inherits AbstractExcelResolver

       Public Sub New()
       End Sub

       Protected Overrides Sub InitializeMetadata()
           'mapping actions
           Dim action = New action_routingslip_returnwhendone(New ResolverActionAttributes())
           ' The single action handles both directions, so this resolver needs no second action
           ' for assignment.
           _actions.Add(action)
       End Sub

       Public Overrides ReadOnly Property Name() As String
           Get
               Return "ReturnWhenDone"
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds() As String
           Get
               Return ExcelRoutingSlipType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds() As String
           Get
               Return cyrevan.script.common.BooleanType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id() As String
           Get
               ' TypeId returns this shared Id, keeping the two in agreement.
               Return "excel.returnwhendone"
           End Get
       End Property

       Public Overrides ReadOnly Property TypeId() As String
           Get
               Return Id
           End Get
       End Property

       Public Overrides ReadOnly Property ImageKeys() As String
           Get
               Return "returnwhendone"
           End Get
       End Property

       Public Class action_routingslip_returnwhendone
           Inherits ElementResolverAction

           Public Sub New(ByVal attributes As ResolverActionAttributes)
               MyBase.New("routingslip", attributes, ExcelRoutingSlipType.Id, cyrevan.script.common.BooleanType.Id)
           End Sub

           Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
               ' The preceding element must have produced a routing slip; otherwise this action
               ' does not claim the element.
               Return accessor.prev.result.TypeId = ExcelRoutingSlipType.Id
           End Function

           Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
               ' Assignment when isSettingValue is set, read otherwise.
               If accessor.isSettingValue Then
                   ' The value is read from accessor.value.BooleanVal and passed through
                   ' ScriptUtils.UndoubleQuotes before it reaches the property.
                   Dim objvalue = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                   Dim subject = accessor.prev.result.Obj
                   subject.ReturnWhenDone = objvalue
                   ' Reusing the previous result means the element still evaluates to the routing
                   ' slip after an assignment, not to the Boolean just written.
                   accessor.result = accessor.prev.result
                   accessor.resolved = True
               Else
                   Dim subject = accessor.prev.result.Obj
                   Dim objresult = subject.ReturnWhenDone
                   ' On a read, the current value is wrapped as a Boolean result, matching
                   ' ResultTypeIds.
                   accessor.result = cyrevan.script.common.BooleanType.Result(objresult)
                   accessor.resolved = True
               End If
               Return accessor.result
           End Function
       End Class
   End Class
