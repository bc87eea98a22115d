' Lets scripts call CustomLength on a callout format with one double argument, purely for its side
' effect. The metadata step builds the action, attaches a parameter named Length, and registers
' the action. CanHandle checks for a preceding callout format. Execute converts the first accessor
' parameter with ScriptUtils.ParseAccessorParam, calls the method on the wrapped object by late
' binding, and returns the empty result type, so nothing further can be chained after it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class CustomLengthResolver
  Inherits AbstractExcelResolver

#Region "metadata"
   Protected Overrides Sub InitializeMetadata()
      Dim action As New action_calloutformat_customlength(Nothing)
      ' This parameter is declared with the double type id, which matches the argument that
      ' Execute later reads from accessor.param1.
      Dim param1 As New ElementResolverParameter("Length", DoubleType.Id, False)
      action.Add(param1)
      _actions.Add(action)
   End Sub
   Public Overrides ReadOnly Property Name As String
      Get
         Return "CustomLength"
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
         Return "excel.customlength"
      End Get
   End Property
   Public Overrides ReadOnly Property TypeId As String
      Get
         Return Id
      End Get
   End Property
   Public Overrides ReadOnly Property ImageKeys As String
      Get
         Return "customlength"
      End Get
   End Property
#End Region

#Region "action_calloutformat_customlength"
   Public Class action_calloutformat_customlength
      Inherits ElementResolverAction

      Public Sub New(ByVal attributes As ResolverActionAttributes)
         MyBase.New("calloutformat", attributes, ExcelCalloutFormatType.Id, EmptyType.Id)
      End Sub

      Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
         ' Accepts only a previous result whose type id is the callout format type.
         If (accessor.prev.result.TypeId = ExcelCalloutFormatType.Id) Then
            Return True
         End If
         Return False
      End Function

      Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
         Dim prev As Object = accessor.prev.result.Obj
         Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
         ' The late-bound method call throws at run time if the wrapped object has no CustomLength
         ' that accepts the parsed argument.
         prev.CustomLength(param1)
         accessor.result = EmptyType.Result
         accessor.resolved = True
         Return accessor.result
      End Function
   End Class
#End Region
End Class
