' Gives scripts read access to the AutoSortField of an Excel PivotField. The value is converted to
' text and returned as a string result. The single action applies only when the preceding result
' is a PivotField, and it reads the property by late binding.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class AutoSortFieldResolver
  Inherits AbstractExcelResolver

#Region " Initialization Metadata "

  Protected Overrides Sub InitializeMetadata()

    Dim action As New action_pivotfield_autosortfield(ResolverActionAttributes.NONE)
    Me._actions.Add(action)

  End Sub

#End Region

#Region " Metadata "

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "AutoSortField"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      Return ExcelPivotFieldType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds() As String
    Get
      Return StringType.Id
    End Get
  End Property
#End Region

#Region " Resolver Actions "

  ' PivotField Actions
  Public Class action_pivotfield_autosortfield
    Inherits ElementResolverAction
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, StringType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' The type id of the preceding result is the only test; no parameters or value are checked.
      If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Execute ignores isSettingValue, so every access, including an assignment, performs this
      ' read.
      Dim pi_auto_sort_field As Object = accessor.prev.result.Obj
      Dim auto_sort_field As Object = pi_auto_sort_field.AutoSortField
      ' CStr converts the late-bound value before StringType wraps it, so the result is always the
      ' string form rather than the raw object.
      accessor.result = StringType.Result(CStr(auto_sort_field))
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
      Return "excel.autosortfield"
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
  ''' The image key for the UI, matching Name in lower case.
  ''' </summary>
  Public Overrides ReadOnly Property ImageKeys() As String
    Get
      Return "autosortfield"
    End Get
  End Property

#End Region


End Class
