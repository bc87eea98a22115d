' Reads the ThemeColorSchemeIndex of an Office theme color for scripts, through a single read-only
' action. The action claims an element when the previous step's result carries the theme color
' type id. It reads the property from the wrapped object through late binding. It then wraps the
' value in the scheme index result type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))> _
Public Class ThemeColorSchemeIndexResolver
Inherits AbstractOfficeResolver
	Protected Overrides Sub InitializeMetadata()
	  Dim action_themecolor_themecolorschemeindex As New action_themecolor_themecolorschemeindex(CType(0, ResolverActionAttributes))
	  _actions.Add(action_themecolor_themecolorschemeindex)
	End Sub
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "ThemeColorSchemeIndex"
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return _
			OfficeThemeColorType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return _
			OfficeMsoThemeColorSchemeIndexType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.themecolorschemeindex"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "themecolorschemeindex"
		End Get
	End Property
  ''' <summary>
  ''' This resolver's only action; its constructor records the theme color subject id and the scheme
  ''' index result id.
  ''' </summary>
  Public Class action_themecolor_themecolorschemeindex
  Inherits ElementResolverAction

	Public Sub New(ByVal attributes As ResolverActionAttributes)
	  MyBase.New("themecolor", attributes, OfficeThemeColorType.Id, OfficeMsoThemeColorSchemeIndexType.Id)
	End Sub
	Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
	  If accessor.prev.result.TypeId = OfficeThemeColorType.Id Then
		Return True
	  End If
	  Return False
	End Function

	''' <summary>
	''' There is no set branch, so even when isSettingValue is set, this reads and returns the
	''' current index.
	''' </summary>
	Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
	  Dim o As Object = accessor.prev.result.obj
	  Dim v As Object = o.ThemeColorSchemeIndex
	  accessor.result = OfficeMsoThemeColorSchemeIndexType.Result(v)
	  accessor.resolved = True
	  Return accessor.result
	End Function
  End Class
End Class
