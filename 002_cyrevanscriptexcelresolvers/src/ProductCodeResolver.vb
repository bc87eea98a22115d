' Registers a script element named ProductCode that reads the ProductCode property of an Excel
' application object and returns it as a string result. InitializeMetadata adds one action that
' takes no parameters. Its CanHandle accepts the call only when the previous element resolved to
' the Excel application type, and Execute then reads the property.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class ProductCodeResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()

    Dim action1 As New action_application_productcode(0)
    _actions.Add(action1)

  End Sub

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "ProductCode"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      Return ExcelApplicationType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds() As String
    Get
      Return StringType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id() As String
    Get
      Return "excel.productcode"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys() As String
    Get
      Return "productcode"
    End Get
  End Property

  Public Class action_application_productcode
    Inherits ElementResolverAction
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("application", attributes, ExcelApplicationType.Id, StringType.Id)
    End Sub
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean

      If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
        Return True
      End If
      Return False
    End Function
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
      Dim s As Object = accessor.prev.result.Obj
      ' The property is read through late binding on an Object, so the lookup happens at run time
      ' on whatever the preceding element produced.
      Dim t = s.ProductCode
      ' CType converts the late-bound value to String before it is wrapped. This path has no
      ' argument cases, so the accessor is always marked resolved.
      accessor.result = StringType.Result(CType(t, String))
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class
