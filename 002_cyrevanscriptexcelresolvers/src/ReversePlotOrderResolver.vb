' Exposes the ReversePlotOrder property of a chart axis as a script element that can be read or
' written. InitializeMetadata registers one nested action, and its CanHandle admits only a
' preceding result with the axis type id. Execute uses accessor.isSettingValue to choose the
' direction. On assignment the axis result is passed on unchanged, and on a read the value is
' returned as a Boolean result. In both cases the accessor is marked resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
   Public Class ReversePlotOrderResolver
       Inherits AbstractExcelResolver

       Public Sub New()
       End Sub

       Protected Overrides Sub InitializeMetadata()
           'mapping actions
           Dim action = New action_axis_reverseplotorder(New ResolverActionAttributes())
           ' A single action is registered, making the axis the only subject this resolver
           ' handles.
           _actions.Add(action)
       End Sub

       Public Overrides ReadOnly Property Name() As String
           Get
               Return "ReversePlotOrder"
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds() As String
           Get
               Return ExcelAxisType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds() As String
           Get
               Return cyrevan.script.common.BooleanType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id() As String
           Get
               ' TypeId hands back this shared Id, so callers can use either without a mismatch.
               Return "excel.reverseplotorder"
           End Get
       End Property

       Public Overrides ReadOnly Property TypeId() As String
           Get
               Return Id
           End Get
       End Property

       Public Overrides ReadOnly Property ImageKeys() As String
           Get
               Return "reverseplotorder"
           End Get
       End Property

       Public Class action_axis_reverseplotorder
           Inherits ElementResolverAction

           Public Sub New(ByVal attributes As ResolverActionAttributes)
               MyBase.New("axis", attributes, ExcelAxisType.Id, cyrevan.script.common.BooleanType.Id)
           End Sub

           Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
               ' Rejects any preceding result whose type id is not the axis id.
               Return accessor.prev.result.TypeId = ExcelAxisType.Id
           End Function

           Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
               ' isSettingValue decides between writing the property and reading it.
               If accessor.isSettingValue Then
                   ' The value written is accessor.value.BooleanVal after it has passed through
                   ' ScriptUtils.UndoubleQuotes.
                   Dim objvalue = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                   Dim subject = accessor.prev.result.Obj
                   subject.ReversePlotOrder = objvalue
                   ' After a write the element still evaluates to the axis, not to the value
                   ' written.
                   accessor.result = accessor.prev.result
                   accessor.resolved = True
               Else
                   Dim subject = accessor.prev.result.Obj
                   Dim objresult = subject.ReversePlotOrder
                   ' A read produces a Boolean result, matching the resolver's ResultTypeIds.
                   accessor.result = cyrevan.script.common.BooleanType.Result(objresult)
                   accessor.resolved = True
               End If
               Return accessor.result
           End Function
       End Class
   End Class
