' Lets scripts read or write the bottom bevel inset of a three-dimensional format object as a
' Double. The resolver supplies the name, id and type ids, and registers one action without
' parameter descriptions. That action handles an accessor only when the element before it resolved
' to a three-D format. Depending on whether a value is being set, it then writes the inset or
' returns it wrapped as a Double.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' returns or sets the inset at the bottom of the specified three-dimensional shape.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class BevelBottomInsetResolver
   Inherits AbstractExcelResolver

   ''' <summary>
   ''' A single parameterless action is enough, since the inset is accessed only as a property.
   ''' </summary>
   Protected Overrides Sub InitializeMetadata()
      Dim o As New action_threedformat_bevelbottominset(0)
      _actions.Add(o)
   End Sub

   Public Overrides ReadOnly Property Name() As String
      Get
         Return "BevelBottomInset"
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
         Return "excel.bevelbottominset"
      End Get
   End Property

   Public Overrides ReadOnly Property TypeId() As String
      Get
         Return Id
      End Get
   End Property

   Public Overrides ReadOnly Property ImageKeys As String
      Get
         Return "bevelbottominset"
      End Get
   End Property

   Public Class action_threedformat_bevelbottominset
      Inherits ElementResolverAction

      Public Sub New(attributes As ResolverActionAttributes)
         MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, DoubleType.Id)
      End Sub

      ''' <summary>
      ''' The match is decided only by the previous result's type id.
      ''' </summary>
      Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
         If accessor.prev.result.TypeId = ExcelThreeDFormatType.Id Then
            Return True
         End If
         Return False
      End Function

      Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
         ' When setting, the value is read with DoubleVal and assigned late-bound. The accessor's
         ' result is then the previous result, so further chained members still act on the three-D
         ' format object.
         If accessor.isSettingValue Then
            Dim value = accessor.value.DoubleVal
            Dim threeDFormat As Object = accessor.prev.result.Obj
            threeDFormat.BevelBottomInset = value
            accessor.result = accessor.prev.result
            accessor.resolved = True
         Else
            Dim threeDFormat As Object = accessor.prev.result.Obj
            ' When reading, the late-bound property value is wrapped as a Double-typed result.
            Dim v = threeDFormat.BevelBottomInset
            accessor.result = DoubleType.Result(v)
            accessor.resolved = True
         End If
         Return accessor.result
      End Function
   End Class
End Class
