' Lets scripts read or write the bottom bevel type of a three-dimensional format object. Results
' are typed as the Office bevel-type enumeration. The resolver provides name, id and type-id
' metadata and registers one parameterless action. That action handles an accessor only when the
' preceding element is a three-D format. On set, it passes the incoming value through
' ScriptUtils.UndoubleQuotes before assigning it; on get, it wraps the late-bound property value
' with OfficeMsoBevelTypeType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' returns or sets the bevel at the bottom of the specified three-dimensional shape.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class BevelBottomTypeResolver
   Inherits AbstractExcelResolver

   ''' <summary>
   ''' One action without parameter descriptions, because the member is used only as a property.
   ''' </summary>
   Protected Overrides Sub InitializeMetadata()
      Dim o As New action_threedformat_bevelbottomtype(0)
      _actions.Add(o)
   End Sub

   Public Overrides ReadOnly Property Name() As String
      Get
         Return "BevelBottomType"
      End Get
   End Property

   Public Overrides ReadOnly Property SubjectTypeIds As String
      Get
         Return ExcelThreeDFormatType.Id
      End Get
   End Property

   Public Overrides ReadOnly Property ResultTypeIds As String
      Get
         Return OfficeMsoBevelTypeType.Id
      End Get
   End Property


   Public Shared ReadOnly Property Id() As String
      Get
         Return "excel.bevelbottomtype"
      End Get
   End Property

   Public Overrides ReadOnly Property TypeId() As String
      Get
         Return Id
      End Get
   End Property

   Public Overrides ReadOnly Property ImageKeys As String
      Get
         Return "bevelbottomtype"
      End Get
   End Property

   Public Class action_threedformat_bevelbottomtype
      Inherits ElementResolverAction

      Public Sub New(attributes As ResolverActionAttributes)
         MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, OfficeMsoBevelTypeType.Id)
      End Sub

      ''' <summary>
      ''' Accepts purely on the previous result's type id.
      ''' </summary>
      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         If accessor.prev.result.TypeId = ExcelThreeDFormatType.Id Then
            Return True
         End If
         Return False
      End Function

      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
         ' Unlike the numeric bevel members, the value is taken from AnyVal and passed through
         ' ScriptUtils.UndoubleQuotes before the late-bound assignment. The result is the previous
         ' result, so chaining continues on the three-D format object.
         If accessor.isSettingValue Then
            Dim value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
            Dim threeDFormat As Object = accessor.prev.result.Obj
            threeDFormat.BevelBottomType = value
            accessor.result = accessor.prev.result
            accessor.resolved = True
         Else
            Dim threeDFormat As Object = accessor.prev.result.Obj
            ' The value read is wrapped as the bevel-type result type, not as a Double, so later
            ' elements see it with that type id.
            Dim v = threeDFormat.BevelBottomType
            accessor.result = OfficeMsoBevelTypeType.Result(v)
            accessor.resolved = True
         End If
         Return accessor.result
      End Function
   End Class
End Class
