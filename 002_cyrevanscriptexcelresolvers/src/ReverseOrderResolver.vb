' Exposes the ReverseOrder property of an icon set condition as a script element that can be read
' or assigned. One nested action is registered in InitializeMetadata. It is selected when the
' preceding element's result carries the icon set condition type id. Execute branches on
' accessor.isSettingValue: a write stores the value and passes the subject through as the result,
' and a read returns the value as a Boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
   Public Class ReverseOrderResolver
       Inherits AbstractExcelResolver

       Public Sub New()
       End Sub

       Protected Overrides Sub InitializeMetadata()
           'mapping actions
           Dim action = New action_iconsetcondition_reverseorder(New ResolverActionAttributes())
           ' This is the sole action, so the icon set condition is the only accepted subject, as
           ' SubjectTypeIds states.
           _actions.Add(action)
       End Sub

       Public Overrides ReadOnly Property Name() As String
           Get
               Return "ReverseOrder"
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds() As String
           Get
               Return ExcelIconSetConditionType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds() As String
           Get
               Return cyrevan.script.common.BooleanType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id() As String
           Get
               ' The shared Id is what TypeId reports; Name holds the plain property name instead.
               Return "excel.reverseorder"
           End Get
       End Property

       Public Overrides ReadOnly Property TypeId() As String
           Get
               Return Id
           End Get
       End Property

       Public Overrides ReadOnly Property ImageKeys() As String
           Get
               Return "reverseorder"
           End Get
       End Property

       Public Class action_iconsetcondition_reverseorder
           Inherits ElementResolverAction

           Public Sub New(ByVal attributes As ResolverActionAttributes)
               MyBase.New("iconsetcondition", attributes, ExcelIconSetConditionType.Id, cyrevan.script.common.BooleanType.Id)
           End Sub

           Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
               ' Selection depends entirely on the preceding result's type id, so accessor.prev
               ' must hold a result when this runs.
               Return accessor.prev.result.TypeId = ExcelIconSetConditionType.Id
           End Function

           Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
               ' The two branches differ in result: a write passes the subject through, while a
               ' read yields a Boolean.
               If accessor.isSettingValue Then
                   ' The assigned value comes from accessor.value.BooleanVal after
                   ' ScriptUtils.UndoubleQuotes has processed it.
                   Dim objvalue = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                   Dim subject = accessor.prev.result.Obj
                   subject.ReverseOrder = objvalue
                   ' The element keeps evaluating to the icon set condition after a write, so its
                   ' type id stays that of the subject.
                   accessor.result = accessor.prev.result
                   accessor.resolved = True
               Else
                   Dim subject = accessor.prev.result.Obj
                   Dim objresult = subject.ReverseOrder
                   ' A read wraps the property value as a Boolean result and marks the element
                   ' resolved.
                   accessor.result = cyrevan.script.common.BooleanType.Result(objresult)
                   accessor.resolved = True
               End If
               Return accessor.result
           End Function
       End Class
   End Class
