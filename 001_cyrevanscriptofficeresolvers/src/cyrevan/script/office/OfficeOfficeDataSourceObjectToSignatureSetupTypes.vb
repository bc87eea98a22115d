Imports cyrevan.script.office.resolvers
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Namespace Global.cyrevan.script.office

	''' <summary>
	''' The Export of IResultType is what lets the MEF container offer this class as a result type.
	''' Without the attribute the descriptor is not part of any import of IResultType.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeOfficeDataSourceObjectType
		Inherits AbstractOfficeResultType

		''' <summary>
		''' Returns the shared Id, so the instance identifier and the one the static Result factory
		''' stamps are always the same string.
		''' </summary>
		Public Overrides ReadOnly Property TypeId() As String
			Get
				' Reading the Shared Id instead of repeating the literal means the string only
				' needs editing in one place when it changes.
				Return Id
			End Get
		End Property

		''' <summary>
		''' Returning True marks this descriptor as wrapping an object reference. Every class here
		''' that returns True from this property builds its Result with the one-argument
		''' constructor.
		''' </summary>
		Public Overrides ReadOnly Property IsReferenceType() As Boolean
			Get
				Return True
			End Get
		End Property

		''' <summary>
		''' Shared so callers can tag a value without an instance. Ids follow "office." plus the
		''' type name in lower case; for example, OfficeDataSourceObject gives
		''' "office.officedatasourceobject". Every class in this file returns a different string.
		''' </summary>
		Public Shared ReadOnly Property Id() As String
			Get
				' A literal is returned on every read, so no field, initialization order or
				' run-time change can affect the value.
				Return "office.officedatasourceobject"
			End Get
		End Property

		''' <summary>
		''' The display name is "Office " followed by the type name as written, which gives "Office
		''' OfficeDataSourceObject" here.
		''' </summary>
		Public Overrides ReadOnly Property Name() As String
			Get
				' Nothing in this class reads Name. Changing it leaves the TypeId stamped by
				' Result untouched, so only what is displayed changes.
				Return "Office OfficeDataSourceObject"
			End Get
		End Property

		''' <summary>
		''' Wraps o in a new Result and then assigns TypeId. o is not checked against IsTypeFor, and
		''' Nothing is passed on as is. For example, Result(x).TypeId is
		''' "office.officedatasourceobject".
		''' </summary>
		Public Shared Function Result(o As Object) As Result
			' Because TypeId is assigned only after construction, whatever this constructor sets
			' up, the returned Result carries this class's Id.
			Dim r = New Result(o)
			' Assigning after construction overrides any TypeId the constructor may have set.
			' Result(Nothing).TypeId is therefore still "office.officedatasourceobject", unless
			' the constructor throws.
			r.TypeId = Id
			Return r
		End Function

		''' <summary>
		''' Adds no rule of its own; the match test lives in AbstractOfficeResultType.IsTypeFor.
		''' </summary>
		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			' The call must go through MyBase. Writing Me.IsTypeFor or IsTypeFor here would call
			' this override again and recurse until the stack overflows.
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' The class declares no constructor, so the container creates it with the implicit
	''' parameterless one. Adding a constructor that takes arguments would need an
	''' ImportingConstructor attribute before it could be composed again.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeOfficeThemeType
		Inherits AbstractOfficeResultType

		''' <summary>
		''' Same link as in the class above: the instance property and the Shared factory both read
		''' Id, so the two tags cannot differ.
		''' </summary>
		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		''' <summary>
		''' Reference descriptor, paired with the one-argument Result constructor below.
		''' </summary>
		Public Overrides ReadOnly Property IsReferenceType() As Boolean
			Get
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' Lower-cased type name after "office.", the same pattern as every other Id here.
				Return "office.officetheme"
			End Get
		End Property

		''' <summary>
		''' The type name already starts with "Office", so the display name has the word twice, as
		''' the first class in this file does.
		''' </summary>
		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Office OfficeTheme"
			End Get
		End Property

		''' <summary>
		''' Same shape as the other reference factories: one-argument Result, then TypeId set to
		''' "office.officetheme".
		''' </summary>
		Public Shared Function Result(o As Object) As Result
			Dim r = New Result(o)
			' Example: Result(t).TypeId is "office.officetheme". If t is Nothing, it is still
			' wrapped and tagged.
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			' Adds no condition. Any object the base test accepts or rejects is accepted or
			' rejected in the same way here.
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' Each exported class is a separate part under the same IResultType contract. An import of all
	''' IResultType values receives this descriptor next to the others, so two classes returning the
	''' same Id would give two parts with one TypeId.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeParagraphFormat2Type
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		''' <summary>
		''' Returning True keeps this descriptor on the reference path, matching the one-argument
		''' constructor in its Result factory.
		''' </summary>
		Public Overrides ReadOnly Property IsReferenceType() As Boolean
			Get
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' Keeps the trailing 2 from the type name, so this is distinct from any Id without
				' it.
				Return "office.paragraphformat2"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				' The display name keeps the digit as well: "Office ParagraphFormat2".
				Return "Office ParagraphFormat2"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			Dim r = New Result(o)
			' Example: Result(p).TypeId is "office.paragraphformat2", which is exactly the value
			' Id returns, including the 2.
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			' Only the inherited test decides. A subclass that needs a stricter match would have
			' to combine its own condition with this base call.
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' Exported like its siblings. Removing the attribute would leave the class compiled but out of
	''' every IResultType import.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficePermissionType
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		Public Overrides ReadOnly Property IsReferenceType() As Boolean
			Get
				' Reference descriptor; compare the enum descriptors further down, which override
				' IsEnumType instead of this property.
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' Single lower-cased word after the prefix: "Permission" becomes "permission".
				Return "office.permission"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Office Permission"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			Dim r = New Result(o)
			' Example: Result(x).TypeId becomes "office.permission". The argument is not checked
			' first, so a caller can tag any object, whatever its type, with this Id.
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			' Pure delegation; IsTypeFor and the Result factory are independent, so a value this
			' method rejects can still be wrapped by Result.
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' Exported under IResultType, with the implicit parameterless constructor used for creation.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficePolicyItemType
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		Public Overrides ReadOnly Property IsReferenceType() As Boolean
			Get
				' Returning True pairs with the one-argument construction in Result below.
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' "PolicyItem" becomes "policyitem"; the capital inside the name is lowered along
				' with the first letter.
				Return "office.policyitem"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Office PolicyItem"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			Dim r = New Result(o)
			' Example: Result(x).TypeId is "office.policyitem".
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			' Same base test as every descriptor in this file; only the Id and Name distinguish
			' this class from the others.
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' Exported like the rest; its Id is the only thing a consumer can use to tell it from the
	''' others.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeReflectionFormatType
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		Public Overrides ReadOnly Property IsReferenceType() As Boolean
			Get
				' Reference descriptor with the one-argument factory.
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' Lower-cased type name after "office.", giving "office.reflectionformat".
				Return "office.reflectionformat"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Office ReflectionFormat"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			Dim r = New Result(o)
			' Example: Result(x).TypeId is "office.reflectionformat".
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			' Delegates without adding a condition.
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' One of the enum descriptors in this file; together with SignatureDetail, SignatureLineImage
	''' and SignatureProviderDetail, it is exported under the same contract as the reference ones.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeRibbonControlSizeType
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				' Same Shared Id link as the reference descriptors; whether a descriptor is an
				' enum one has no effect on how its TypeId is read.
				Return Id
			End Get
		End Property

		''' <summary>
		''' This descriptor overrides IsEnumType and leaves IsReferenceType alone, the reverse of
		''' most classes in this file. Its Result factory uses the two-argument constructor to
		''' match.
		''' </summary>
		Public Overrides ReadOnly Property IsEnumType() As Boolean
			Get
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' Lower-cased "RibbonControlSize" after the prefix.
				Return "office.ribboncontrolsize"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				' Display name follows the same rule for enum descriptors as for reference ones.
				Return "Office RibbonControlSize"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			' The enum descriptors build their Result with the two-argument constructor, passing
			' Nothing first and the value second. Every reference descriptor in this file uses the
			' one-argument form instead, so keep this form paired with IsEnumType returning True.
			Dim r = New Result(Nothing, o)
			' TypeId is still assigned after construction, so enum results are tagged in the same
			' way as reference results; only the constructor call differs. Example:
			' Result(v).TypeId is "office.ribboncontrolsize".
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			' Delegates to the base test unchanged, like the reference descriptors.
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' Exported reference descriptor; its Id keeps the trailing digit of the type name.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeRuler2Type
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		Public Overrides ReadOnly Property IsReferenceType() As Boolean
			Get
				' Reference descriptor with the one-argument factory.
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' The trailing 2 is part of the Id; "office.ruler2" and "office.rulerlevel2" are
				' separate identifiers.
				Return "office.ruler2"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				' Display name "Office Ruler2" keeps the digit, just as the Id does.
				Return "Office Ruler2"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			Dim r = New Result(o)
			' Example: Result(r).TypeId is "office.ruler2".
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			' Base test only.
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' Exported reference descriptor. Its Id and the one in the next class differ by a single
	''' character, so a typo can silently swap them.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeRulerLevel2Type
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		Public Overrides ReadOnly Property IsReferenceType() As Boolean
			Get
				' Reference descriptor with the one-argument factory.
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' Differs from the Id of OfficeRulerLevels2Type only by the "s" before the 2.
				Return "office.rulerlevel2"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				' Singular display name; the next class adds an "s" before the 2.
				Return "Office RulerLevel2"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			Dim r = New Result(o)
			' Example: Result(x).TypeId is "office.rulerlevel2".
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			' Base test only.
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' Exported reference descriptor for the plural form.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeRulerLevels2Type
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		Public Overrides ReadOnly Property IsReferenceType() As Boolean
			Get
				' Reference descriptor with the one-argument factory.
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' Plural form; compare "office.rulerlevel2" in OfficeRulerLevel2Type.
				Return "office.rulerlevels2"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				' Display name "Office RulerLevels2".
				Return "Office RulerLevels2"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			Dim r = New Result(o)
			' Example: Result(x).TypeId is "office.rulerlevels2", not "office.rulerlevel2".
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' Collection descriptor. It is declared before its single-item partner, but the order of
	''' classes in the file has no effect on their Ids.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeScopeFoldersType
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		Public Overrides ReadOnly Property IsReferenceType() As Boolean
			Get
				' Reference descriptor with the one-argument factory.
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' Collection Id; it differs from the single-item "office.scopefolder" only by the
				' trailing "s".
				Return "office.scopefolders"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				' Plural display name, matching the plural Id.
				Return "Office ScopeFolders"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			Dim r = New Result(o)
			' Example: Result(x).TypeId is "office.scopefolders".
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' Single-item descriptor paired with the collection class above.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeScopeFolderType
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		Public Overrides ReadOnly Property IsReferenceType() As Boolean
			Get
				' Reference descriptor with the one-argument factory.
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' Single-item Id; the collection uses "office.scopefolders".
				Return "office.scopefolder"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Office ScopeFolder"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			' Example: Result(x).TypeId is "office.scopefolder". Nothing stops a collection object
			' from being tagged with this single-item Id.
			Dim r = New Result(o)
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' Exported collection descriptor with no single-item partner class here.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeSearchFoldersType
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		Public Overrides ReadOnly Property IsReferenceType() As Boolean
			Get
				' Reference descriptor with the one-argument factory.
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' Collection Id; no single-item SearchFolder descriptor appears in this file.
				Return "office.searchfolders"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Office SearchFolders"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			Dim r = New Result(o)
			' Example: Result(x).TypeId is "office.searchfolders".
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' Collection descriptor; its single-item partner follows it.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeSearchScopesType
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		Public Overrides ReadOnly Property IsReferenceType() As Boolean
			Get
				' Reference descriptor with the one-argument factory.
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' Collection Id; it differs from "office.searchscope" only by the trailing "s".
				Return "office.searchscopes"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Office SearchScopes"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			Dim r = New Result(o)
			' Example: Result(x).TypeId is "office.searchscopes".
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' Single-item partner of the collection class above.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeSearchScopeType
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		Public Overrides ReadOnly Property IsReferenceType() As Boolean
			Get
				' Reference descriptor with the one-argument factory.
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' Single-item Id; the collection uses "office.searchscopes".
				Return "office.searchscope"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Office SearchScope"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			Dim r = New Result(o)
			' Example: Result(x).TypeId is "office.searchscope".
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' Exported reference descriptor.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeServerPolicyType
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		Public Overrides ReadOnly Property IsReferenceType() As Boolean
			Get
				' Reference descriptor with the one-argument factory.
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' Lower-cased "ServerPolicy" after the prefix.
				Return "office.serverpolicy"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Office ServerPolicy"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			Dim r = New Result(o)
			' Example: Result(x).TypeId is "office.serverpolicy".
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' First of several collection and single-item pairs whose Ids all begin with
	''' "office.sharedworkspace".
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeSharedWorkspaceFilesType
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		Public Overrides ReadOnly Property IsReferenceType() As Boolean
			Get
				' Reference descriptor with the one-argument factory.
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' Collection Id; it differs from "office.sharedworkspacefile" only by the trailing
				' "s".
				Return "office.sharedworkspacefiles"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Office SharedWorkspaceFiles"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			Dim r = New Result(o)
			' Example: Result(x).TypeId is "office.sharedworkspacefiles".
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' Single-item partner of the files collection.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeSharedWorkspaceFileType
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		Public Overrides ReadOnly Property IsReferenceType() As Boolean
			Get
				' Reference descriptor with the one-argument factory.
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' Single-item Id; the collection uses "office.sharedworkspacefiles".
				Return "office.sharedworkspacefile"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Office SharedWorkspaceFile"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			Dim r = New Result(o)
			' Example: Result(x).TypeId is "office.sharedworkspacefile".
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' Collection descriptor for folders; its single-item partner follows it.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeSharedWorkspaceFoldersType
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		Public Overrides ReadOnly Property IsReferenceType() As Boolean
			Get
				' Reference descriptor with the one-argument factory.
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' Collection Id; it differs from "office.sharedworkspacefolder" only by the
				' trailing "s".
				Return "office.sharedworkspacefolders"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Office SharedWorkspaceFolders"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			Dim r = New Result(o)
			' Example: Result(x).TypeId is "office.sharedworkspacefolders".
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' Single-item partner of the folders collection.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeSharedWorkspaceFolderType
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		Public Overrides ReadOnly Property IsReferenceType() As Boolean
			Get
				' Reference descriptor with the one-argument factory.
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' Single-item Id; the collection uses "office.sharedworkspacefolders".
				Return "office.sharedworkspacefolder"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Office SharedWorkspaceFolder"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			Dim r = New Result(o)
			' Example: Result(x).TypeId is "office.sharedworkspacefolder".
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' Collection descriptor for links.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeSharedWorkspaceLinksType
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		Public Overrides ReadOnly Property IsReferenceType() As Boolean
			Get
				' Reference descriptor with the one-argument factory.
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' Collection Id; it differs from "office.sharedworkspacelink" only by the trailing
				' "s".
				Return "office.sharedworkspacelinks"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Office SharedWorkspaceLinks"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			Dim r = New Result(o)
			' Example: Result(x).TypeId is "office.sharedworkspacelinks".
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' Single-item partner of the links collection.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeSharedWorkspaceLinkType
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		Public Overrides ReadOnly Property IsReferenceType() As Boolean
			Get
				' Reference descriptor with the one-argument factory.
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' Single-item Id; the collection uses "office.sharedworkspacelinks".
				Return "office.sharedworkspacelink"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Office SharedWorkspaceLink"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			Dim r = New Result(o)
			' Example: Result(x).TypeId is "office.sharedworkspacelink".
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' Collection descriptor for members.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeSharedWorkspaceMembersType
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		Public Overrides ReadOnly Property IsReferenceType() As Boolean
			Get
				' Reference descriptor with the one-argument factory.
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' Collection Id; it differs from "office.sharedworkspacemember" only by the
				' trailing "s".
				Return "office.sharedworkspacemembers"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Office SharedWorkspaceMembers"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			Dim r = New Result(o)
			' Example: Result(x).TypeId is "office.sharedworkspacemembers".
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' Single-item partner of the members collection.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeSharedWorkspaceMemberType
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		Public Overrides ReadOnly Property IsReferenceType() As Boolean
			Get
				' Reference descriptor with the one-argument factory.
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' Single-item Id; the collection uses "office.sharedworkspacemembers".
				Return "office.sharedworkspacemember"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Office SharedWorkspaceMember"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			Dim r = New Result(o)
			' Example: Result(x).TypeId is "office.sharedworkspacemember".
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' Collection descriptor for tasks.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeSharedWorkspaceTasksType
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		Public Overrides ReadOnly Property IsReferenceType() As Boolean
			Get
				' Reference descriptor with the one-argument factory.
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' Collection Id; it differs from "office.sharedworkspacetask" only by the trailing
				' "s".
				Return "office.sharedworkspacetasks"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Office SharedWorkspaceTasks"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			Dim r = New Result(o)
			' Example: Result(x).TypeId is "office.sharedworkspacetasks".
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' Single-item partner of the tasks collection.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeSharedWorkspaceTaskType
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		Public Overrides ReadOnly Property IsReferenceType() As Boolean
			Get
				' Reference descriptor with the one-argument factory.
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' Single-item Id; the collection uses "office.sharedworkspacetasks".
				Return "office.sharedworkspacetask"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Office SharedWorkspaceTask"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			Dim r = New Result(o)
			' Example: Result(x).TypeId is "office.sharedworkspacetask".
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' Descriptor whose Id is the shortest in the sharedworkspace group; every other Id in the
	''' group starts with it.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeSharedWorkspaceType
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		Public Overrides ReadOnly Property IsReferenceType() As Boolean
			Get
				' Reference descriptor with the one-argument factory.
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' Prefix of every other sharedworkspace Id in this file. Consumers comparing whole
				' strings see them as distinct, but a prefix test on this value would also match
				' them.
				Return "office.sharedworkspace"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Office SharedWorkspace"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			Dim r = New Result(o)
			' Example: Result(x).TypeId is exactly "office.sharedworkspace", with no suffix.
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' First enum descriptor in the signature group; the classes after it alternate between the
	''' enum and reference forms.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeSignatureDetailType
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		''' <summary>
		''' Overrides IsEnumType rather than IsReferenceType, like OfficeRibbonControlSizeType.
		''' </summary>
		Public Overrides ReadOnly Property IsEnumType() As Boolean
			Get
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' Lower-cased "SignatureDetail" after the prefix.
				Return "office.signaturedetail"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Office SignatureDetail"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			' Two-argument construction with Nothing first, as for every descriptor here that
			' returns True from IsEnumType.
			Dim r = New Result(Nothing, o)
			' Example: Result(v).TypeId is "office.signaturedetail", set after the two-argument
			' construction just as on the reference path.
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			' Base test only, as for the reference descriptors.
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' Reference descriptor in the signature group.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeSignatureInfoType
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		Public Overrides ReadOnly Property IsReferenceType() As Boolean
			Get
				' Returning True puts this class back on the reference path, so its factory uses
				' the one-argument constructor.
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' "office.signatureinfo" is one of several signature Ids here. Only
				' SignatureDetail, SignatureLineImage and SignatureProviderDetail are enum
				' descriptors.
				Return "office.signatureinfo"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Office SignatureInfo"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			Dim r = New Result(o)
			' Example: Result(x).TypeId is "office.signatureinfo".
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' Enum descriptor in the signature group.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeSignatureLineImageType
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		''' <summary>
		''' Overrides IsEnumType rather than IsReferenceType, so Result below takes the two-argument
		''' path.
		''' </summary>
		Public Overrides ReadOnly Property IsEnumType() As Boolean
			Get
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' Lower-cased "SignatureLineImage" after the prefix.
				Return "office.signaturelineimage"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Office SignatureLineImage"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			' Two-argument construction with Nothing first, matching the IsEnumType override
			' above.
			Dim r = New Result(Nothing, o)
			' Example: Result(v).TypeId is "office.signaturelineimage".
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' Enum descriptor whose Id extends the SignatureProvider Id that follows.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeSignatureProviderDetailType
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		''' <summary>
		''' Overrides IsEnumType rather than IsReferenceType, so Result below takes the two-argument
		''' path.
		''' </summary>
		Public Overrides ReadOnly Property IsEnumType() As Boolean
			Get
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' Longer form of "office.signatureprovider"; the two differ only by the trailing
				' "detail".
				Return "office.signatureproviderdetail"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Office SignatureProviderDetail"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			' Two-argument construction with Nothing first, matching the IsEnumType override
			' above.
			Dim r = New Result(Nothing, o)
			' Example: Result(v).TypeId is "office.signatureproviderdetail".
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' Reference descriptor whose Id is a prefix of the enum descriptor above.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeSignatureProviderType
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		Public Overrides ReadOnly Property IsReferenceType() As Boolean
			Get
				' Reference descriptor, even though the longer Id built on the same name belongs
				' to an enum descriptor.
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' Prefix of "office.signatureproviderdetail"; the two are separate descriptors,
				' one reference and one enum.
				Return "office.signatureprovider"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Office SignatureProvider"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			Dim r = New Result(o)
			' Example: Result(x).TypeId is "office.signatureprovider".
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' Reference descriptor; its Id is a prefix of the final class's Id.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeSignatureSetType
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		Public Overrides ReadOnly Property IsReferenceType() As Boolean
			Get
				' Reference descriptor with the one-argument factory.
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' Prefix of "office.signaturesetup"; only exact comparison keeps the two apart.
				Return "office.signatureset"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Office SignatureSet"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			Dim r = New Result(o)
			' Example: Result(x).TypeId is "office.signatureset".
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

	''' <summary>
	''' Last descriptor in the file; it follows the same reference pattern as the class above.
	''' </summary>
	<Export(GetType(IResultType))> _
	Public Class OfficeSignatureSetupType
		Inherits AbstractOfficeResultType

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		Public Overrides ReadOnly Property IsReferenceType() As Boolean
			Get
				' Reference descriptor with the one-argument factory.
				Return True
			End Get
		End Property

		Public Shared ReadOnly Property Id() As String
			Get
				' Extends "office.signatureset" by "up"; a starts-with test on the shorter Id
				' would also match this one.
				Return "office.signaturesetup"
			End Get
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Office SignatureSetup"
			End Get
		End Property

		Public Shared Function Result(o As Object) As Result
			Dim r = New Result(o)
			' Example: Result(x).TypeId is "office.signaturesetup".
			r.TypeId = Id
			Return r
		End Function

		Public Overrides Function IsTypeFor(obj As Object) As Boolean
			' Base test only, like every other IsTypeFor in this file.
			Return MyBase.IsTypeFor(obj)
		End Function

	End Class

End Namespace
