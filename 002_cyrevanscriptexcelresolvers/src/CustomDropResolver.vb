' Lets scripts call CustomDrop on a callout format, passing a single double argument and getting
' nothing back. During metadata initialization, the action is built and given one declared
' parameter before it is added to the resolver's actions. The engine then uses CanHandle to match
' a preceding callout format. Execute parses the accessor's first parameter, invokes the method by
' late binding, and reports an empty result, because the call is made only for its side effect.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class CustomDropResolver
  Inherits AbstractExcelResolver

#Region "metadata"
   Protected Overrides Sub InitializeMetadata()
      ' The parameter must be added to the action before the action is placed in _actions, which
      ' gives the registered action its full signature.
      Dim action As New action_calloutformat_customdrop(Nothing)
      ' This declares a parameter named Drop with the double type id; the third constructor
      ' argument is passed as False.
      Dim param1 As New ElementResolverParameter("Drop", DoubleType.Id, False)
      action.Add(param1)
      _actions.Add(action)
   End Sub
   Public Overrides ReadOnly Property Name As String
      Get
         Return "CustomDrop"
      End Get
   End Property
   Public Overrides ReadOnly Property SubjectTypeIds As String
      Get
         Return ExcelCalloutFormatType.Id
      End Get
   End Property
   Public Overrides ReadOnly Property ResultTypeIds As String
      Get
         Return EmptyType.Id
      End Get
   End Property
   Public Shared ReadOnly Property Id As String
      Get
         Return "excel.customdrop"
      End Get
   End Property
   Public Overrides ReadOnly Property TypeId As String
      Get
         Return Id
      End Get
   End Property
   Public Overrides ReadOnly Property ImageKeys As String
      Get
         Return "customdrop"
      End Get
   End Property
#End Region

#Region "action_calloutformat_customdrop"
   Public Class action_calloutformat_customdrop
      Inherits ElementResolverAction

      Public Sub New(ByVal attributes As ResolverActionAttributes)
         MyBase.New("calloutformat", attributes, ExcelCalloutFormatType.Id, EmptyType.Id)
      End Sub

      Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
         If (accessor.prev.result.TypeId = ExcelCalloutFormatType.Id) Then
            Return True
         End If
         Return False
      End Function

      Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
         Dim prev As Object = accessor.prev.result.Obj
         ' The raw param1 text is converted by ScriptUtils.ParseAccessorParam, and whatever object
         ' that produces is passed on unchanged to the late-bound call.
         Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
         prev.CustomDrop(param1)
         ' An empty result tells the engine there is no value to chain on after the call.
         accessor.result = EmptyType.Result
         accessor.resolved = True
         Return accessor.result
      End Function
   End Class
#End Region
End Class
