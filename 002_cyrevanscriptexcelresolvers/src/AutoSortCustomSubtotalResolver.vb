' Gives scripts read access to the AutoSortCustomSubtotal value of an Excel PivotField as an
' integer. The single registered action accepts only a preceding PivotField result. It reads the
' property by late binding and wraps the raw value with IntegerType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class AutoSortCustomSubtotalResolver
  Inherits AbstractExcelResolver

#Region " Initialization Metadata "

  Protected Overrides Sub InitializeMetadata()

    Dim action As New action_pivotfield_autosortcustomsubtotal(ResolverActionAttributes.NONE)
    Me._actions.Add(action)

  End Sub

#End Region

#Region " Metadata "

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "AutoSortCustomSubtotal"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      Return ExcelPivotFieldType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds() As String
    Get
      Return IntegerType.Id
    End Get
  End Property
#End Region

#Region " Resolver Actions "

  ' PivotField Actions
  Public Class action_pivotfield_autosortcustomsubtotal
    Inherits ElementResolverAction
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Only the type id of the preceding result decides; any other subject leaves this action
      ' out.
      If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' There is no isSettingValue check, so even an assignment in script only reads the property
      ' and returns its value.
      Dim pi_auto_sort_custom_subtotal As Object = accessor.prev.result.Obj
      Dim auto_sort_custom_subtotal As Object = pi_auto_sort_custom_subtotal.AutoSortCustomSubtotal
      ' The late-bound value goes to IntegerType.Result without any conversion here.
      accessor.result = IntegerType.Result(auto_sort_custom_subtotal)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

#End Region

#Region " TypeId "
  ''' <summary>
  ''' This is the shared key for this resolver, and the instance TypeId below returns the same
  ''' string.
  ''' </summary>
  Public Shared Shadows ReadOnly Property Id() As String
    Get
      Return "excel.autosortcustomsubtotal"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
  End Property

#End Region

#Region " UI Metadata "

  ''' <summary>
  ''' The key for the resolver's image in the UI, which is Name in lower case.
  ''' </summary>
  Public Overrides ReadOnly Property ImageKeys() As String
    Get
      Return "autosortcustomsubtotal"
    End Get
  End Property

#End Region

End Class
