' Lets script code call BetaInv on a worksheet-function value and get back a Double. The resolver
' part holds the name, id, subject and result type ids and the image key. InitializeMetadata
' registers one action whose metadata lists up to five arguments. That action's CanHandle checks
' that the preceding element produced a worksheet-function object. Execute then parses three, four
' or five arguments and forwards them to that object's BetaInv by late binding. It leaves the
' wrapped Double on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

''' <summary>
''' Exported through MEF under IElementResolver, so the composition container picks it up alongside
''' the other resolvers.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class BetaInvResolver
   Inherits AbstractExcelResolver

   ''' <summary>
   ''' Declares the action's arguments in order: three Double arguments, then two Object arguments,
   ''' matching the longest call Execute forwards.
   ''' </summary>
   Protected Overrides Sub InitializeMetadata()
      Dim o As New action_worksheetfunction_betainv(0)
      o.Add(New ElementResolverParameter("Arg1", DoubleType.Id, False))
      o.Add(New ElementResolverParameter("Arg2", DoubleType.Id, False))
      o.Add(New ElementResolverParameter("Arg3", DoubleType.Id, False))
      o.Add(New ElementResolverParameter("Arg4", ObjectType.Id, False))
      o.Add(New ElementResolverParameter("Arg5", ObjectType.Id, False))
      ' The action is stored in the inherited _actions collection only after all five parameter
      ' descriptions have been attached.
      _actions.Add(o)
   End Sub

   Public Overrides ReadOnly Property Name() As String
      Get
         Return "BetaInv"
      End Get
   End Property

   Public Overrides ReadOnly Property SubjectTypeIds As String
      Get
         Return ExcelWorksheetFunctionType.Id
      End Get
   End Property

   Public Overrides ReadOnly Property ResultTypeIds As String
      Get
         Return DoubleType.Id
      End Get
   End Property


   ''' <summary>
   ''' Shared, so callers can refer to the id without an instance; TypeId returns the same string.
   ''' </summary>
   Public Shared ReadOnly Property Id() As String
      Get
         Return "excel.betainv"
      End Get
   End Property

   Public Overrides ReadOnly Property TypeId() As String
      Get
         Return Id
      End Get
   End Property

   Public Overrides ReadOnly Property ImageKeys As String
      Get
         Return "betainv"
      End Get
   End Property

   Public Class action_worksheetfunction_betainv
      Inherits ElementResolverAction

      Public Sub New(attributes As ResolverActionAttributes)
         MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
      End Sub

      ''' <summary>
      ''' Only the previous result's type id decides acceptance; the number of arguments is not
      ''' checked here.
      ''' </summary>
      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
            Return True
         End If
         Return False
      End Function

      ''' <summary>
      ''' Tries 3, 4 and then 5 arguments. Each argument goes through ScriptUtils.ParseAccessorParam
      ''' and is forwarded by position. If no branch matches, accessor.result and resolved are left
      ''' as they were and the existing result is returned.
      ''' </summary>
      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
         If accessor.Has3Params Then
            ' Typed As Object, so BetaInv is looked up by late binding on the actual
            ' worksheet-function object.
            Dim o As Object = accessor.prev.result.Obj
            Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim v = o.BetaInv(p1, p2, p3)
            ' The result is wrapped with DoubleType.Result so later elements see a Double-typed
            ' value, and resolved marks this accessor as handled.
            accessor.result = DoubleType.Result(v)
            accessor.resolved = True
         ElseIf accessor.Has4Params Then
            Dim o As Object = accessor.prev.result.Obj
            Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim v = o.BetaInv(p1, p2, p3, p4)
            accessor.result = DoubleType.Result(v)
            accessor.resolved = True
         ElseIf accessor.Has5Params Then
            Dim o As Object = accessor.prev.result.Obj
            Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
            ' For example, five script values reach this branch and become BetaInv(p1, p2, p3, p4,
            ' p5).
            Dim v = o.BetaInv(p1, p2, p3, p4, p5)
            accessor.result = DoubleType.Result(v)
            accessor.resolved = True
         End If
         Return accessor.result
      End Function
   End Class
End Class
