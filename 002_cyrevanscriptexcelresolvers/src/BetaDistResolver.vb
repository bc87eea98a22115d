' Lets script code call BetaDist on a worksheet-function value and get back a Double. The outer
' resolver supplies the metadata: name, id, subject and result type ids and an image key.
' InitializeMetadata registers a single action that describes up to five arguments. At run time,
' the action's CanHandle accepts an accessor only when the element before it resolved to the
' worksheet-function type. Execute then takes that earlier result's object, parses the call
' arguments and calls BetaDist late-bound. It stores the wrapped Double on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract, so a
''' composition container can find it without a direct reference.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class BetaDistResolver
   Inherits AbstractExcelResolver

   ''' <summary>
   ''' Describes the one action's parameter list: three Double arguments followed by two Object
   ''' arguments. Five is also the largest argument count that Execute dispatches on.
   ''' </summary>
   Protected Overrides Sub InitializeMetadata()
      Dim o As New action_worksheetfunction_betadist(0)
      o.Add(New ElementResolverParameter("Arg1", DoubleType.Id, False))
      o.Add(New ElementResolverParameter("Arg2", DoubleType.Id, False))
      o.Add(New ElementResolverParameter("Arg3", DoubleType.Id, False))
      o.Add(New ElementResolverParameter("Arg4", ObjectType.Id, False))
      o.Add(New ElementResolverParameter("Arg5", ObjectType.Id, False))
      ' This is the only action the resolver registers, and its parameter descriptions are
      ' attached before it is stored.
      _actions.Add(o)
   End Sub

   Public Overrides ReadOnly Property Name() As String
      Get
         Return "BetaDist"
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
   ''' Shared, so other code can get the id without an instance; TypeId returns this same value, so
   ''' the two cannot drift apart.
   ''' </summary>
   Public Shared ReadOnly Property Id() As String
      Get
         Return "excel.betadist"
      End Get
   End Property

   Public Overrides ReadOnly Property TypeId() As String
      Get
         Return Id
      End Get
   End Property

   Public Overrides ReadOnly Property ImageKeys As String
      Get
         Return "betadist"
      End Get
   End Property

   Public Class action_worksheetfunction_betadist
      Inherits ElementResolverAction

      Public Sub New(attributes As ResolverActionAttributes)
         MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
      End Sub

      ''' <summary>
      ''' Matching looks only at the type id of the previous accessor's result and ignores the
      ''' argument count.
      ''' </summary>
      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
            Return True
         End If
         Return False
      End Function

      ''' <summary>
      ''' Dispatches on argument count, 3, 4 or 5, and parses each argument with
      ''' ScriptUtils.ParseAccessorParam before passing it by position. With any other count nothing
      ''' is assigned, resolved keeps its old value and the existing accessor.result is returned.
      ''' </summary>
      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
         If accessor.Has3Params Then
            ' Typed As Object, so the BetaDist call below is late-bound and resolved against the
            ' real worksheet-function object at run time.
            Dim o As Object = accessor.prev.result.Obj
            Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim v = o.BetaDist(p1, p2, p3)
            ' DoubleType.Result wraps the raw return value, so the next element in the chain sees
            ' a Double-typed result.
            accessor.result = DoubleType.Result(v)
            accessor.resolved = True
         ElseIf accessor.Has4Params Then
            Dim o As Object = accessor.prev.result.Obj
            Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
            ' For example, a script that passes four values reaches this branch and calls
            ' BetaDist(p1, p2, p3, p4), leaving the fifth argument out.
            Dim v = o.BetaDist(p1, p2, p3, p4)
            accessor.result = DoubleType.Result(v)
            accessor.resolved = True
         ElseIf accessor.Has5Params Then
            Dim o As Object = accessor.prev.result.Obj
            Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim v = o.BetaDist(p1, p2, p3, p4, p5)
            accessor.result = DoubleType.Result(v)
            accessor.resolved = True
         End If
         Return accessor.result
      End Function
   End Class
End Class
