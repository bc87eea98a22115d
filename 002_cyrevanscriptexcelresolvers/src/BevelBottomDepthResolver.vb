' Lets scripts read or write the bottom bevel depth of a three-dimensional format object as a
' Double. The resolver declares its name, id, the three-D format as its subject type and Double as
' its result type. It registers one action with no parameter descriptions. The action accepts an
' accessor only when the previous element resolved to a three-D format. It then either assigns the
' incoming value or reads the current one through a late-bound property on that object.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' returns or sets the depth of the bevel at the bottom of the specified three-dimensional shape.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class BevelBottomDepthResolver
   Inherits AbstractExcelResolver

   ''' <summary>
   ''' One action with no parameters, because the member is only used as a plain get or set.
   ''' </summary>
   Protected Overrides Sub InitializeMetadata()
      Dim o As New action_threedformat_bevelbottomdepth(0)
      _actions.Add(o)
   End Sub

   Public Overrides ReadOnly Property Name() As String
      Get
         Return "BevelBottomDepth"
      End Get
   End Property

   Public Overrides ReadOnly Property SubjectTypeIds As String
      Get
         Return ExcelThreeDFormatType.Id
      End Get
   End Property

   Public Overrides ReadOnly Property ResultTypeIds As String
      Get
         Return DoubleType.Id
      End Get
   End Property


   Public Shared ReadOnly Property Id() As String
      Get
         Return "excel.bevelbottomdepth"
      End Get
   End Property

   Public Overrides ReadOnly Property TypeId() As String
      Get
         Return Id
      End Get
   End Property

   Public Overrides ReadOnly Property ImageKeys As String
      Get
         Return "bevelbottomdepth"
      End Get
   End Property

   Public Class action_threedformat_bevelbottomdepth
      Inherits ElementResolverAction

      Public Sub New(attributes As ResolverActionAttributes)
         MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, DoubleType.Id)
      End Sub

      ''' <summary>
      ''' Acceptance depends only on the previous result's type id.
      ''' </summary>
      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         If accessor.prev.result.TypeId = ExcelThreeDFormatType.Id Then
            Return True
         End If
         Return False
      End Function

      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
         ' The set branch converts the supplied value with DoubleVal and assigns it late-bound. It
         ' then reuses the previous result, so the chain stays on the same three-D format object
         ' rather than the number just written.
         If accessor.isSettingValue Then
            Dim value = accessor.value.DoubleVal
            Dim threeDFormat As Object = accessor.prev.result.Obj
            threeDFormat.BevelBottomDepth = value
            accessor.result = accessor.prev.result
            accessor.resolved = True
         Else
            Dim threeDFormat As Object = accessor.prev.result.Obj
            ' The get branch reads the property late-bound and wraps it with DoubleType.Result for
            ' the next element.
            Dim v = threeDFormat.BevelBottomDepth
            accessor.result = DoubleType.Result(v)
            accessor.resolved = True
         End If
         Return accessor.result
      End Function
   End Class
End Class
