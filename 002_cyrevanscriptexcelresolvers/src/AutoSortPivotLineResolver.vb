' Gives scripts read access to the AutoSortPivotLine of an Excel PivotField. The single action
' reads the property by late binding and wraps it as an ExcelPivotLine result. Because of that
' wrapping, a later member in the same expression can resolve against the pivot line as its
' subject.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class AutoSortPivotLineResolver
  Inherits AbstractExcelResolver

#Region " Initialization Metadata "

  Protected Overrides Sub InitializeMetadata()

    Dim action As New action_pivotfield_autosortpivotline(ResolverActionAttributes.NONE)
    Me._actions.Add(action)

  End Sub

#End Region

#Region " Metadata "

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "AutoSortPivotLine"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      ' PivotField is the only accepted subject, and it matches the single check in CanHandle.
      Return ExcelPivotFieldType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds() As String
    Get
      Return ExcelPivotLineType.Id
    End Get
  End Property
#End Region

#Region " Resolver Actions "

  ' PivotField Actions
  Public Class action_pivotfield_autosortpivotline
    Inherits ElementResolverAction
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, ExcelPivotLineType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Selection depends solely on the type id of the preceding result.
      If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Execute has no isSettingValue branch, so every access only reads the property.
      Dim pi_auto_sort_pivot_line As Object = accessor.prev.result.Obj
      Dim auto_sort_pivot_line As Object = pi_auto_sort_pivot_line.AutoSortPivotLine
      ' The raw object is wrapped as an ExcelPivotLine result rather than converted, so later
      ' steps receive the same underlying object.
      accessor.result = ExcelPivotLineType.Result(auto_sort_pivot_line)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

#End Region

#Region " TypeId "
  ''' <summary>
  ''' This is the shared key for this resolver; TypeId returns it for access through an instance.
  ''' </summary>
  Public Shared Shadows ReadOnly Property Id() As String
    Get
      Return "excel.autosortpivotline"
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
  ''' The UI image key, which is Name in lower case.
  ''' </summary>
  Public Overrides ReadOnly Property ImageKeys() As String
    Get
      Return "autosortpivotline"
    End Get
  End Property

#End Region


End Class
