' Maps ten script members, from Clear through Comparison, onto calls against Office objects
' produced by earlier steps of a script's evaluation chain. Each resolver is exported to MEF as an
' IElementResolver. Its InitializeMetadata fills the inherited _actions list with one nested
' action per subject type it serves. At evaluation, an action's CanHandle accepts only when the
' previous step's result carries that action's subject TypeId. Execute then unwraps that result's
' Obj, invokes the member, stores a typed wrapper in accessor.result and sets accessor.resolved.
' Members that support writing choose read or write by accessor.isSettingValue, and a write hands
' back the previous result instead of the assigned value.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

#Region "Resolvers"
#Region "Resolvers generated on: 2013-10-24 15:32:24"

''' <summary>
''' The Export attribute makes MEF composition discover this class as an IElementResolver. Clear is
''' the only resolver here that serves three subject types, with one action per type.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ClearResolver
	Inherits AbstractOfficeResolver

	''' <summary>
	''' The public parameterless constructor lets MEF create the export. All setup happens in
	''' InitializeMetadata.
	''' </summary>
	Public sub New()
	End Sub

	''' <summary>
	''' Adds one action per subject type to _actions. Their CanHandle checks each test a different
	''' TypeId, so at most one of the three accepts a given previous result.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		' The constructor receives 0 as its attributes value. Every action created in this
		' document is built the same way.
		Dim act As New action_commandbarcombobox_clear(0)
		_actions.Add(act)

		Dim act2 As New action_filedialogfilters_clear(0)
		_actions.Add(act2)

		Dim act3 As New action_tabstop2_clear(0)
		_actions.Add(act3)

	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "Clear"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' Joins the three subject ids with commas, in the same order the actions are added
			' above. When an action for a new subject type is added, its id has to be appended
			' here too, or the metadata and the actions disagree.
			Return OfficeCommandBarComboBoxType.Id + "," + OfficeFileDialogFiltersType.Id + "," + OfficeTabStop2Type.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' Clear yields no value, so the declared result is EmptyType, matching what each of
			' its three actions writes into accessor.result.
			Return [EmptyType].Id
		End Get
	End Property

       ''' <summary>
       ''' The shared Id lets other code name this resolver's type id without an instance. TypeId
       ''' below returns the same string, so the two cannot drift apart.
       ''' </summary>
       Public Shared ReadOnly Property Id As String
           Get
               Return "office.clear"
           End Get
       End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	''' <summary>
	''' The image key reuses the lower-case member name, as every resolver in this document does.
	''' </summary>
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "clear"
		End Get
	End Property

       ''' <summary>
       ''' Handles Clear on a command bar combo box. The base constructor gets the subject key, the
       ''' attributes, the accepted input type id and the produced output type id.
       ''' </summary>
       Public Class action_commandbarcombobox_clear
           Inherits ElementResolverAction

           Public Sub New(ByVal attributes As ResolverActionAttributes)
               MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, [EmptyType].Id)
           End Sub

           Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
               ' For example, a previous result typed OfficeCommandBarComboBoxType makes this
               ' return True. A result typed OfficeTabStop2Type falls through to False here and is
               ' accepted by action_tabstop2_clear instead.
               If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id Then
                   Return True
               End If

               Return False
           End Function

           Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
               ' The underlying object is read from the previous step's wrapped result. CanHandle
               ' is what ensures it came from the combo box type.
               Dim typedObj = accessor.prev.result.Obj

               ' Nothing catches here, so an exception thrown by Clear leaves Execute before
               ' accessor.resolved is set.
               typedObj.Clear()

               ' The result is replaced by an EmptyType marker, so a later step in the chain sees
               ' an EmptyType result rather than the cleared object.
               accessor.result = [EmptyType].Result()
               ' Setting resolved marks this step as handled for whoever drives the chain.
               accessor.resolved = True
               Return accessor.result
           End Function

       End Class

	''' <summary>
	''' Same flow as the combo box action, but it accepts only OfficeFileDialogFiltersType results.
	''' </summary>
	Public Class action_filedialogfilters_clear
           Inherits ElementResolverAction

           Public Sub New(ByVal attributes As ResolverActionAttributes)
               MyBase.New("filedialogfilters", attributes, OfficeFileDialogFiltersType.Id, [EmptyType].Id)
           End Sub

           Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
               If accessor.prev.result.TypeId = OfficeFileDialogFiltersType.Id Then
                   Return True
               End If

               Return False
           End Function

           Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
               Dim typedObj = accessor.prev.result.Obj

               ' Clears the dialog's filter collection object and then returns the EmptyType
               ' result, just as the other Clear actions do.
               typedObj.Clear()

               accessor.result = [EmptyType].Result()
               accessor.resolved = True
               Return accessor.result
           End Function

       End Class

	''' <summary>
	''' Same flow again, this time for OfficeTabStop2Type subjects.
	''' </summary>
	Public Class action_tabstop2_clear
           Inherits ElementResolverAction

           Public Sub New(ByVal attributes As ResolverActionAttributes)
               MyBase.New("tabstop2", attributes, OfficeTabStop2Type.Id, [EmptyType].Id)
           End Sub

           Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
               If accessor.prev.result.TypeId = OfficeTabStop2Type.Id Then
                   Return True
               End If

               Return False
           End Function

           Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
               Dim typedObj = accessor.prev.result.Obj

               ' The tab stop object is cleared in place. The script receives no value back.
               typedObj.Clear()

               accessor.result = [EmptyType].Result()
               accessor.resolved = True
               Return accessor.result
           End Function

       End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class CloneSessionResolver
	Inherits AbstractOfficeResolver

	Public sub New()
	End Sub

	''' <summary>
	''' Registers the encryption provider action and gives it a single integer parameter,
	''' SessionHandle, that Execute later reads.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim act As New action_encryptionprovider_clonesession(0)
		' The parameter is typed IntegerType.Id. The script argument for it reaches Execute
		' through accessor.param1.
		Dim param As New ElementResolverParameter("SessionHandle", IntegerType.Id, False)
		act.Add(param)
		_actions.Add(act)

	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "CloneSession"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' There is only one subject type, so no comma joining is needed, unlike ClearResolver.
			Return OfficeEncryptionProviderType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' CloneSession returns an integer, so results are wrapped as IntegerType.
			Return IntegerType.Id
		End Get
	End Property

       Public Shared ReadOnly Property Id As String
           Get
               Return "office.clonesession"
           End Get
       End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "clonesession"
		End Get
	End Property

       ''' <summary>
       ''' Invokes CloneSession on an encryption provider. Unlike the Clear actions, it takes an
       ''' argument.
       ''' </summary>
       Public Class action_encryptionprovider_clonesession
           Inherits ElementResolverAction

           Public Sub New(ByVal attributes As ResolverActionAttributes)
               MyBase.New("encryptionprovider", attributes, OfficeEncryptionProviderType.Id, IntegerType.Id)
           End Sub

           Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
               If accessor.prev.result.TypeId = OfficeEncryptionProviderType.Id Then
                   Return True
               End If

               Return False
           End Function

           ''' <summary>
           ''' Execute relies on CanHandle having confirmed the OfficeEncryptionProviderType
           ''' subject. It does not check the type again.
           ''' </summary>
           Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
               Dim typedObj = accessor.prev.result.Obj

               ' The one declared parameter arrives in accessor.param1 and is converted by
               ' ScriptUtils.ParseAccessorParam before it is passed on.
               Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)

               ' Whatever CloneSession returns is wrapped as an integer result below, so a later
               ' step can use it as a plain integer.
               Dim ret = typedObj.CloneSession(param0)

               accessor.result = IntegerType.Result(ret)
               accessor.resolved = True
               Return accessor.result
           End Function

       End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class ColorsResolver
	Inherits AbstractOfficeResolver

	Public sub New()
	End Sub

	''' <summary>
	''' Declares one Index parameter whose type is the theme color scheme index type, not a plain
	''' integer.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim act As New action_themecolorscheme_colors(0)
		' Because the parameter carries this type id, the metadata tells callers which kind of
		' value Index expects.
		Dim param As New ElementResolverParameter("Index", OfficeMsoThemeColorSchemeIndexType.Id, False)
		act.Add(param)
		_actions.Add(act)

	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "Colors"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeThemeColorSchemeType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return OfficeThemeColorType.Id
		End Get
	End Property

       Public Shared ReadOnly Property Id As String
           Get
               Return "office.colors"
           End Get
       End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "colors"
		End Get
	End Property

       ''' <summary>
       ''' Resolves Colors(index) on a theme color scheme to a single theme color.
       ''' </summary>
       Public Class action_themecolorscheme_colors
           Inherits ElementResolverAction

           Public Sub New(ByVal attributes As ResolverActionAttributes)
               MyBase.New("themecolorscheme", attributes, OfficeThemeColorSchemeType.Id, OfficeThemeColorType.Id)
           End Sub

           Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
               If accessor.prev.result.TypeId = OfficeThemeColorSchemeType.Id Then
                   Return True
               End If

               Return False
           End Function

           Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
               Dim typedObj = accessor.prev.result.Obj

               ' The Index argument is read from accessor.param1 and parsed the same way as the
               ' CloneSession handle.
               Dim param0 = ScriptUtils.ParseAccessorParam(accessor.param1)

               ' The parsed index selects one entry. Any failure from the scheme object propagates
               ' out of Execute.
               Dim ret = typedObj.Colors(param0)

               ' The entry is wrapped as OfficeThemeColorType, so the next step in the chain can
               ' resolve members of a theme color.
               accessor.result = OfficeThemeColorType.Result(ret)
               accessor.resolved = True
               Return accessor.result
           End Function

       End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class ColumnResolver
	Inherits AbstractOfficeResolver

	Public sub New()
	End Sub

	''' <summary>
	''' This is one of three resolvers in this document whose action subject is
	''' OfficeODSOFilterType. Column, CompareTo and Comparison all accept the same filter object.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim act As New action_odsofilter_column(0)
		_actions.Add(act)

	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "Column"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeODSOFilterType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return StringType.Id
		End Get
	End Property

       Public Shared ReadOnly Property Id As String
           Get
               Return "office.column"
           End Get
       End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "column"
		End Get
	End Property

       ''' <summary>
       ''' Reads or writes the Column property of a filter object, depending on whether the script
       ''' is assigning.
       ''' </summary>
       Public Class action_odsofilter_column
           Inherits ElementResolverAction

           Public Sub New(ByVal attributes As ResolverActionAttributes)
               MyBase.New("odsofilter", attributes, OfficeODSOFilterType.Id, StringType.Id)
           End Sub

           Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
               ' This check is the same as in the CompareTo and Comparison actions, so CanHandle
               ' alone cannot tell those three apart.
               If accessor.prev.result.TypeId = OfficeODSOFilterType.Id Then
                   Return True
               End If

               Return False
           End Function

           Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
               ' The write branch is taken when the script assigns to Column. Otherwise the else
               ' branch reads it.
               If (accessor.isSettingValue) Then
                   ' The assigned text comes from the value's StrVal and is passed through
                   ' ScriptUtils.UndoubleQuotes before it is stored.
                   Dim val03 = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                   Dim mainObject = accessor.prev.result.Obj

                   mainObject.Column = val03

                   ' After a write, the result stays the previous filter result rather than a
                   ' StringType value. The StringType in ResultTypeIds therefore describes only
                   ' the read branch. For example, after assigning Column the chain still holds an
                   ' OfficeODSOFilterType result.
                   accessor.result = accessor.prev.result
                   accessor.resolved = True
               Else
                   Dim mainObject = accessor.prev.result.Obj
                   Dim ret = mainObject.Column

                   ' On a read, the current Column value is wrapped as StringType.
                   accessor.result = StringType.Result(ret)
                   accessor.resolved = True
               End If
               Return accessor.result
           End Function

       End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class ColumnsResolver
	Inherits AbstractOfficeResolver

	Public sub New()
	End Sub

	''' <summary>
	''' Registers a single read-only action for data source objects.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim act As New action_officedatasourceobject_columns(0)
		_actions.Add(act)

	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "Columns"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeOfficeDataSourceObjectType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return ObjectType.Id
		End Get
	End Property

       Public Shared ReadOnly Property Id As String
           Get
               Return "office.columns"
           End Get
       End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "columns"
		End Get
	End Property

       ''' <summary>
       ''' Exposes the Columns member of a data source object.
       ''' </summary>
       Public Class action_officedatasourceobject_columns
           Inherits ElementResolverAction

           Public Sub New(ByVal attributes As ResolverActionAttributes)
               MyBase.New("officedatasourceobject", attributes, OfficeOfficeDataSourceObjectType.Id, ObjectType.Id)
           End Sub

           Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
               If accessor.prev.result.TypeId = OfficeOfficeDataSourceObjectType.Id Then
                   Return True
               End If

               Return False
           End Function

           Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
               Dim typedObj = accessor.prev.result.Obj
               ' The value is read without any isSettingValue check, so this action has no write
               ' branch.
               Dim ret = typedObj.Columns

               ' It is wrapped as the generic ObjectType, not an Office-specific type. A later
               ' step therefore sees ObjectType, which no action in this document accepts as its
               ' subject.
               accessor.result = ObjectType.Result(ret)
               accessor.resolved = True
               Return accessor.result
           End Function

       End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class CommandBarResolver
	Inherits AbstractOfficeResolver

	Public sub New()
	End Sub

	Protected Overrides Sub InitializeMetadata()
		Dim act As New action_commandbarpopup_commandbar(0)
		_actions.Add(act)

	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "CommandBar"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeCommandBarPopupType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return OfficeCommandBarType.Id
		End Get
	End Property

       Public Shared ReadOnly Property Id As String
           Get
               Return "office.commandbar"
           End Get
       End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "commandbar"
		End Get
	End Property

       ''' <summary>
       ''' Steps from a command bar popup to the command bar it owns.
       ''' </summary>
       Public Class action_commandbarpopup_commandbar
           Inherits ElementResolverAction

           Public Sub New(ByVal attributes As ResolverActionAttributes)
               MyBase.New("commandbarpopup", attributes, OfficeCommandBarPopupType.Id, OfficeCommandBarType.Id)
           End Sub

           Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
               If accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id Then
                   Return True
               End If

               Return False
           End Function

           Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
               Dim typedObj = accessor.prev.result.Obj
               ' Reading the CommandBar member changes nothing on the popup.
               Dim ret = typedObj.CommandBar

               ' The typed OfficeCommandBarType wrapper lets later steps resolve command bar
               ' members on the result.
               accessor.result = OfficeCommandBarType.Result(ret)
               accessor.resolved = True
               Return accessor.result
           End Function

       End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class CommandBarsResolver
	Inherits AbstractOfficeResolver

	Public sub New()
	End Sub

	Protected Overrides Sub InitializeMetadata()
		Dim act As New action_msoenvelope_commandbars(0)
		_actions.Add(act)

	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "CommandBars"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoEnvelopeType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return ObjectType.Id
		End Get
	End Property

       Public Shared ReadOnly Property Id As String
           Get
               Return "office.commandbars"
           End Get
       End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "commandbars"
		End Get
	End Property

       ''' <summary>
       ''' Exposes the CommandBars member of an envelope subject.
       ''' </summary>
       Public Class action_msoenvelope_commandbars
           Inherits ElementResolverAction

           Public Sub New(ByVal attributes As ResolverActionAttributes)
               MyBase.New("msoenvelope", attributes, OfficeMsoEnvelopeType.Id, ObjectType.Id)
           End Sub

           Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
               If accessor.prev.result.TypeId = OfficeMsoEnvelopeType.Id Then
                   Return True
               End If

               Return False
           End Function

           Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
               Dim typedObj = accessor.prev.result.Obj
               Dim ret = typedObj.CommandBars

               ' Like Columns, the value is wrapped as ObjectType, so its specific type is not
               ' carried forward in the chain.
               accessor.result = ObjectType.Result(ret)
               accessor.resolved = True
               Return accessor.result
           End Function

       End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class CommentsResolver
	Inherits AbstractOfficeResolver

	Public sub New()
	End Sub

	Protected Overrides Sub InitializeMetadata()
		Dim act As New action_documentlibraryversion_comments(0)
		_actions.Add(act)

	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "Comments"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeDocumentLibraryVersionType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return StringType.Id
		End Get
	End Property

       Public Shared ReadOnly Property Id As String
           Get
               Return "office.comments"
           End Get
       End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "comments"
		End Get
	End Property

       ''' <summary>
       ''' Reads Comments from a document library version entry.
       ''' </summary>
       Public Class action_documentlibraryversion_comments
           Inherits ElementResolverAction

           Public Sub New(ByVal attributes As ResolverActionAttributes)
               MyBase.New("documentlibraryversion", attributes, OfficeDocumentLibraryVersionType.Id, StringType.Id)
           End Sub

           Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
               If accessor.prev.result.TypeId = OfficeDocumentLibraryVersionType.Id Then
                   Return True
               End If

               Return False
           End Function

           Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
               Dim typedObj = accessor.prev.result.Obj
               ' This Execute only reads. An assignment to Comments reaches the same read path,
               ' because isSettingValue is not examined.
               Dim ret = typedObj.Comments

               ' The comment text is returned as StringType, matching ResultTypeIds.
               accessor.result = StringType.Result(ret)
               accessor.resolved = True
               Return accessor.result
           End Function

       End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class CompareToResolver
	Inherits AbstractOfficeResolver

	Public sub New()
	End Sub

	''' <summary>
	''' The subject is the same filter type as Column and Comparison, and this resolver also has a
	''' single action.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim act As New action_odsofilter_compareto(0)
		_actions.Add(act)

	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "CompareTo"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeODSOFilterType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return StringType.Id
		End Get
	End Property

       Public Shared ReadOnly Property Id As String
           Get
               Return "office.compareto"
           End Get
       End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "compareto"
		End Get
	End Property

       Public Class action_odsofilter_compareto
           Inherits ElementResolverAction

           Public Sub New(ByVal attributes As ResolverActionAttributes)
               MyBase.New("odsofilter", attributes, OfficeODSOFilterType.Id, StringType.Id)
           End Sub

           Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
               If accessor.prev.result.TypeId = OfficeODSOFilterType.Id Then
                   Return True
               End If

               Return False
           End Function

           Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
               ' This uses the same read/write split as Column. Assignment stores a processed
               ' string, and reading returns a StringType.
               If (accessor.isSettingValue) Then
                   ' The value is taken from StrVal and passed through UndoubleQuotes, exactly as
                   ' the Column setter does.
                   Dim val03 = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                   Dim mainObject = accessor.prev.result.Obj

                   mainObject.CompareTo = val03

                   ' After assigning CompareTo, the chain keeps the filter object as its result,
                   ' so a further member on the same filter can follow.
                   accessor.result = accessor.prev.result
                   accessor.resolved = True
               Else
                   Dim mainObject = accessor.prev.result.Obj
                   Dim ret = mainObject.CompareTo

                   ' The read branch wraps the current CompareTo text as StringType.
                   accessor.result = StringType.Result(ret)
                   accessor.resolved = True
               End If
               Return accessor.result
           End Function

       End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class ComparisonResolver
	Inherits AbstractOfficeResolver

	Public sub New()
	End Sub

	''' <summary>
	''' Comparison is the only member of the three filter resolvers whose result type is not a
	''' string.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim act As New action_odsofilter_comparison(0)
		_actions.Add(act)

	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "Comparison"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeODSOFilterType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' Results are typed OfficeMsoFilterComparisonType, so a read hands later steps that
			' type rather than a plain string.
			Return OfficeMsoFilterComparisonType.Id
		End Get
	End Property

       Public Shared ReadOnly Property Id As String
           Get
               Return "office.comparison"
           End Get
       End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "comparison"
		End Get
	End Property

       ''' <summary>
       ''' Reads or writes the Comparison setting of a filter object.
       ''' </summary>
       Public Class action_odsofilter_comparison
           Inherits ElementResolverAction

           Public Sub New(ByVal attributes As ResolverActionAttributes)
               MyBase.New("odsofilter", attributes, OfficeODSOFilterType.Id, OfficeMsoFilterComparisonType.Id)
           End Sub

           Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
               If accessor.prev.result.TypeId = OfficeODSOFilterType.Id Then
                   Return True
               End If

               Return False
           End Function

           Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
               If (accessor.isSettingValue) Then
                   ' Unlike the Column and CompareTo setters, this one reads accessor.value.AnyVal
                   ' instead of StrVal, in line with its non-string result type. The value still
                   ' passes through UndoubleQuotes before assignment.
                   Dim val03 = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                   Dim mainObject = accessor.prev.result.Obj

                   ' Assignment goes straight to the filter object with the processed value. No
                   ' conversion to the comparison type happens in this method.
                   mainObject.Comparison = val03

                   ' As with the other setters, a write returns the previous filter result, so
                   ' ResultTypeIds applies only to reads.
                   accessor.result = accessor.prev.result
                   accessor.resolved = True
               Else
                   Dim mainObject = accessor.prev.result.Obj
                   Dim ret = mainObject.Comparison

                   ' A read wraps the current Comparison value as OfficeMsoFilterComparisonType,
                   ' and the value is returned below through accessor.result.
                   accessor.result = OfficeMsoFilterComparisonType.Result(ret)
                   accessor.resolved = True
               End If
               Return accessor.result
           End Function

       End Class

End Class

#End Region
#End Region
