' Declares the script engine's result types for Excel objects. Each class is exported through MEF
' as an IResultType, so a container composing IResultType imports gets one instance per class.
' Each class pairs a shared Id, readable without an instance, with instance overrides of TypeId
' and Name that report the same identity. All classes but ExcelType add a shared Result factory
' that wraps an object in a Result tagged with that Id. Matching an object to a type is left to
' AbstractExcelResultType, and three classes name an element type through DefaultMember and
' DefaultMemberType, linking pairs of classes by their Ids.
Imports cyrevan.script.excel.resolvers
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


Namespace Global.cyrevan.script.excel
#Region "excel"


	''' <summary>
	''' ExcelType is the only class here that overrides SuperTypeId. It is also the only one that
	''' leaves IsReferenceType, IsTypeFor and the Result factory to the base class; every other
	''' class sets IsReferenceType to True.
	''' </summary>
	<Export(GetType(IResultType))>
Public Class ExcelType
		Inherits AbstractExcelResultType

  ''' <summary>
  ''' The shared Id is the single source of this type's identity string: TypeId returns it, and
  ''' other code can read it without an instance. Its value 'excel.' is the common prefix of every
  ''' Id in this file.
  ''' </summary>
  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel."
	  End Get
	End Property

  ''' <summary>
  ''' TypeId returns the shared Id rather than a second literal, so the class-level and
  ''' instance-level identity stay the same when the string is edited.
  ''' </summary>
  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property

  ''' <summary>
  ''' Every class here follows one naming pattern: Id is 'excel.' plus the lowercased text after
  ''' 'Excel ' in Name. With nothing after the space, this type's Id is just 'excel.'.
  ''' </summary>
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel "
	  End Get
	End Property

  ''' <summary>
  ''' Returns an empty string; no other class here overrides SuperTypeId, so the rest report
  ''' whatever AbstractExcelResultType supplies.
  ''' </summary>
  Public Overrides ReadOnly Property SuperTypeId As String
	  Get
		Return String.Empty
	  End Get
	End Property
End Class

#End Region

#Region "__"

	''' <summary>
	''' Like every class after ExcelType, this one sets IsReferenceType to True and adds a shared
	''' Result factory. Code that holds only the class name can therefore tag an object with this
	''' type.
	''' </summary>
	<Export(GetType(IResultType))>
Public Class ExcelSmartTagRecognizerType
		Inherits AbstractExcelResultType

  ''' <summary>
  ''' Following the naming pattern, 'Excel SmartTagRecognizer' lowercases to 'smarttagrecognizer',
  ''' which gives 'excel.smarttagrecognizer'.
  ''' </summary>
  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.smarttagrecognizer"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property

  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel SmartTagRecognizer"
	  End Get
	End Property

  ''' <summary>
  ''' Builds a Result around o and stamps it with this class's Id, so anything reading the Result's
  ''' TypeId can find this type again. For example, Result(x) here yields a Result whose TypeId is
  ''' 'excel.smarttagrecognizer'.
  ''' </summary>
  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ' TypeId is assigned after construction, so the tag comes from this class whatever the
	  ' Result constructor sets. Because the shared Id is read, the stamp always equals TypeId on
	  ' the exported instance.
	  ref.TypeId = Id
	  Return ref
	End Function
  ''' <summary>
  ''' The override only forwards to AbstractExcelResultType, so which objects this type claims is
  ''' decided entirely by the base implementation.
  ''' </summary>
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class

#End Region

#Region "__"

	''' <summary>
	''' ExcelSmartTagsType and ExcelSmartTagType differ only by the trailing 's' in Id and Name.
	''' Unlike the SortFields, TableStyleElements and VPageBreaks classes, this one declares no
	''' DefaultMember linking it to the singular type.
	''' </summary>
	<Export(GetType(IResultType))>
Public Class ExcelSmartTagsType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.smarttags"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property

  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel SmartTags"
	  End Get
	End Property

  ''' <summary>
  ''' Tags o with 'excel.smarttags'. A Result from ExcelSmartTagType.Result carries 'excel.smarttag'
  ''' instead, so the two tags differ only in that final letter.
  ''' </summary>
  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class

#End Region

#Region "__"

	<Export(GetType(IResultType))>
Public Class ExcelSmartTagType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.smarttag"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property

  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel SmartTag"
	  End Get
	End Property

  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class

#End Region

#Region "__"

	''' <summary>
	''' One of three classes that override DefaultMember and DefaultMemberType. It points at a
	''' member named 'excel.item' whose type is the singular ExcelSortFieldType.
	''' </summary>
	<Export(GetType(IResultType))>
Public Class ExcelSortFieldsType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.sortfields"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property

  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property

  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel SortFields"
	  End Get
	End Property

  ''' <summary>
  ''' The member name 'excel.item' is shared verbatim by all three classes that override
  ''' DefaultMember. No class in this file has it as its Id, although it uses the same 'excel.'
  ''' prefix.
  ''' </summary>
  Public Overrides ReadOnly Property DefaultMember As String
	  Get
		Return "excel.item"
	  End Get
	End Property

  ''' <summary>
  ''' Reads ExcelSortFieldType.Id instead of repeating 'excel.sortfield', so renaming that Id
  ''' updates this link too. Trace: a Result from ExcelSortFieldsType.Result has TypeId
  ''' 'excel.sortfields', its DefaultMember is 'excel.item', and DefaultMemberType resolves to
  ''' 'excel.sortfield'.
  ''' </summary>
  Public Overrides ReadOnly Property DefaultMemberType As String
	  Get
		Return ExcelSortFieldType.Id
	  End Get
	End Property
  ''' <summary>
  ''' Tags o with the collection Id 'excel.sortfields', not with the element Id that
  ''' DefaultMemberType names.
  ''' </summary>
  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class

#End Region

#Region "__"

	''' <summary>
	''' Target of ExcelSortFieldsType.DefaultMemberType, which reads this class's Id. Changing the
	''' Id here therefore also changes what that class reports.
	''' </summary>
	<Export(GetType(IResultType))>
Public Class ExcelSortFieldType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.sortfield"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property
  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel SortField"
	  End Get
	End Property

  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class

#End Region


#Region "__"

	''' <summary>
	''' 'excel.sort' is a prefix of 'excel.sortfield' and 'excel.sortfields', so these Ids are told
	''' apart only by their full text. ExcelSortType has no DefaultMember link to either.
	''' </summary>
	<Export(GetType(IResultType))>
Public Class ExcelSortType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.sort"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property

  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel Sort"
	  End Get
	End Property

  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class

#End Region

#Region "__"

	''' <summary>
	''' Follows the plain pattern: Id 'excel.soundnote' from Name 'Excel SoundNote', a reference
	''' type, with matching left to the base.
	''' </summary>
	<Export(GetType(IResultType))>
Public Class ExcelSoundNoteType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.soundnote"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property

  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel SoundNote"
	  End Get
	End Property

  ''' <summary>
  ''' Each call constructs a new Result, so two calls with the same o give two separate Result
  ''' objects tagged alike.
  ''' </summary>
  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class

#End Region

#Region "excel.speech"

	<Export(GetType(IResultType))>
Public Class ExcelSpeechType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.speech"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property

  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  ''' <summary>
  ''' Name is the display form; the Id is its lowercase with 'Excel ' turned into 'excel.', so
  ''' 'Excel Speech' becomes 'excel.speech'.
  ''' </summary>
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel Speech"
	  End Get
	End Property


  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class
#End Region

#Region "excel.spellingoptions"

	<Export(GetType(IResultType))>
Public Class ExcelSpellingOptionsType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		' 'Excel SpellingOptions' maps to 'excel.spellingoptions'; the two literals agree in
		' spelling and differ only in case and prefix.
		Return "excel.spellingoptions"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property

  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel SpellingOptions"
	  End Get
	End Property


  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class
#End Region

#Region "__"

	''' <summary>
	''' 'excel.styles' and 'excel.style' look like a collection and its element, but this class
	''' declares no DefaultMember or DefaultMemberType. Nothing in this file links the two.
	''' </summary>
	<Export(GetType(IResultType))>
Public Class ExcelStylesType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.styles"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property

  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel Styles"
	  End Get
	End Property

  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class

#End Region

#Region "__"

	<Export(GetType(IResultType))>
Public Class ExcelStyleType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.style"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property

  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel Style"
	  End Get
	End Property


  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class

#End Region

#Region "__"

	''' <summary>
	''' Second of the three linked pairs: DefaultMemberType reads ExcelTableStyleElementType.Id,
	''' giving 'excel.tablestyleelement' for the member 'excel.item'.
	''' </summary>
	<Export(GetType(IResultType))>
Public Class ExcelTableStyleElementsType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.tablestyleelements"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property

  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel TableStyleElements"
	  End Get
	End Property

  Public Overrides ReadOnly Property DefaultMember As String
	  Get
		Return "excel.item"
	  End Get
	End Property

  Public Overrides ReadOnly Property DefaultMemberType As String
	  Get
		' As with the SortFields link, this reads the shared property. The element class can be
		' declared further down the file without affecting the value.
		Return ExcelTableStyleElementType.Id
	  End Get
	End Property


  ''' <summary>
  ''' Tags with 'excel.tablestyleelements'; a Result for a single element is made with
  ''' ExcelTableStyleElementType.Result instead.
  ''' </summary>
  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class

#End Region

#Region "__"

	''' <summary>
	''' Element type referenced by ExcelTableStyleElementsType.DefaultMemberType, so changing this
	''' Id changes what that class's default member reports.
	''' </summary>
	<Export(GetType(IResultType))>
Public Class ExcelTableStyleElementType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.tablestyleelement"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property

  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel TableStyleElement"
	  End Get
	End Property


  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class

#End Region

#Region "__"

	''' <summary>
	''' 'excel.tablestyles' has no DefaultMember link to ExcelTableStyleType, unlike the
	''' TableStyleElements pair just above.
	''' </summary>
	<Export(GetType(IResultType))>
Public Class ExcelTableStylesType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.tablestyles"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property

  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel TableStyles"
	  End Get
	End Property


  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class
#End Region

#Region "__"

	''' <summary>
	''' 'excel.tablestyle' is a prefix of 'excel.tablestyles', 'excel.tablestyleelement' and
	''' 'excel.tablestyleelements', and 'excel.tab' below is a prefix of all of them. These Ids are
	''' unique only as whole strings.
	''' </summary>
	<Export(GetType(IResultType))>
Public Class ExcelTableStyleType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.tablestyle"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property
  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel TableStyle"
	  End Get
	End Property


  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class

#End Region

#Region "__"

	<Export(GetType(IResultType))>
Public Class ExcelTabType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.tab"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property

  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel Tab"
	  End Get
	End Property


  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class

#End Region

#Region "__"

	<Export(GetType(IResultType))>
Public Class ExcelTextEffectFormatType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.texteffectformat"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property

  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel TextEffectFormat"
	  End Get
	End Property


  ''' <summary>
  ''' This factory makes no call to IsTypeFor, so tagging an object with 'excel.texteffectformat'
  ''' does not depend on whether IsTypeFor would accept it.
  ''' </summary>
  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class
#End Region

#Region "__"

	''' <summary>
	''' The digit is kept in the Id: 'Excel TextFrame2' maps to 'excel.textframe2', which differs
	''' from ExcelTextFrameType's 'excel.textframe' only by the final '2'.
	''' </summary>
	<Export(GetType(IResultType))>
Public Class ExcelTextFrame2Type
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.textframe2"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property
  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel TextFrame2"
	  End Get
	End Property


  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class

#End Region

#Region "__"

	<Export(GetType(IResultType))>
Public Class ExcelTextFrameType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.textframe"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property
  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel TextFrame"
	  End Get
	End Property


  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class

#End Region

#Region "excel.threedformat"

	''' <summary>
	''' 'Excel ThreeDFormat' lowercases to 'excel.threedformat'; the mixed-case words in Name
	''' collapse into one lowercase token in the Id.
	''' </summary>
	<Export(GetType(IResultType))>
Public Class ExcelThreeDFormatType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.threedformat"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property
  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel ThreeDFormat"
	  End Get
	End Property

  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class

#End Region

#Region "__"

	<Export(GetType(IResultType))>
Public Class ExcelTickLabelsType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.ticklabels"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property

  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  ''' <summary>
  ''' Name and Id are separate literals, so changing one leaves the other as it was.
  ''' </summary>
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel TickLabels"
	  End Get
	End Property


  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class

#End Region

#Region "_Top10Type"

	<Export(GetType(IResultType))>
Public Class ExcelTop10Type
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.top10"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property
  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel Top10"
	  End Get
	End Property

  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  ''' <summary>
  ''' Forwarding through an override gives the same result as not overriding at all; the behaviour
  ''' is AbstractExcelResultType's.
  ''' </summary>
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class

#End Region


#Region "_TreeviewControlType"

	<Export(GetType(IResultType))>
Public Class ExcelTreeviewControlType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.treeviewcontrol"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property

  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel TreeviewControl"
	  End Get
	End Property

  ''' <summary>
  ''' Shared, so it can be called as ExcelTreeviewControlType.Result(o) without the instance MEF
  ''' creates.
  ''' </summary>
  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class
#End Region

#Region "excel.trendlines"

	''' <summary>
	''' ExcelTrendlinesType and ExcelTrendlineType are another singular and plural pair with no
	''' DefaultMember link between them.
	''' </summary>
	<Export(GetType(IResultType))>
Public Class ExcelTrendlinesType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.trendlines"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property

  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel Trendlines"
	  End Get
	End Property

  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class

#End Region


#Region "__"

	<Export(GetType(IResultType))>
Public Class ExcelTrendlineType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.trendline"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property
  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel Trendline"
	  End Get
	End Property

  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class

#End Region

#Region "__"

	<Export(GetType(IResultType))>
Public Class ExcelUniqueValuesType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		' 'excel.uniquevalues' has no singular counterpart among the Ids in this file.
		Return "excel.uniquevalues"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property

  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel UniqueValues"
	  End Get
	End Property

  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class

#End Region

#Region "__"

	<Export(GetType(IResultType))>
Public Class ExcelUpBarsType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.upbars"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property

  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel UpBars"
	  End Get
	End Property

  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class

#End Region

#Region "_UsedObjectsType"

	<Export(GetType(IResultType))>
Public Class ExcelUsedObjectsType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.usedobjects"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property
  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel UsedObjects"
	  End Get
	End Property

  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class

#End Region


#Region "_UserAccessListType"

	''' <summary>
	''' 'excel.useraccess' is a prefix of 'excel.useraccesslist'. The two types are unlinked,
	''' because the list type declares no DefaultMember.
	''' </summary>
	<Export(GetType(IResultType))>
Public Class ExcelUserAccessListType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.useraccesslist"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property

  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel UserAccessList"
	  End Get
	End Property

  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class

#End Region

#Region "_UserAccessType"

	<Export(GetType(IResultType))>
Public Class ExcelUserAccessType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.useraccess"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property

  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel UserAccess"
	  End Get
	End Property

  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class

#End Region


#Region "__"

	''' <summary>
	''' Follows the plain pattern: Id 'excel.validation', a reference type, a Result factory and a
	''' forwarding IsTypeFor.
	''' </summary>
	<Export(GetType(IResultType))>
Public Class ExcelValidationType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.validation"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property

  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel Validation"
	  End Get
	End Property

  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class

#End Region

#Region "excel.vpagebreaks"

	''' <summary>
	''' Third linked pair: the default member 'excel.item' is typed by ExcelVPageBreakType.Id. A
	''' Result tagged 'excel.vpagebreaks' therefore leads to the element type 'excel.vpagebreak'.
	''' </summary>
	<Export(GetType(IResultType))>
Public Class ExcelVPageBreaksType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.vpagebreaks"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property

  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel VPageBreaks"
	  End Get
	End Property

  Public Overrides ReadOnly Property DefaultMember As String
	  Get
		Return "excel.item"
	  End Get
	End Property

  ''' <summary>
  ''' Exactly three classes override DefaultMemberType. Each points to the class declared right
  ''' after it, whose Id is its own without the trailing 's'.
  ''' </summary>
  Public Overrides ReadOnly Property DefaultMemberType As String
	  Get
		Return ExcelVPageBreakType.Id
	  End Get
	End Property


  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class
#End Region

#Region "__"

	''' <summary>
	''' Its Id is read by ExcelVPageBreaksType.DefaultMemberType, so renaming it changes that link
	''' as well.
	''' </summary>
	<Export(GetType(IResultType))>
Public Class ExcelVPageBreakType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.vpagebreak"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property

  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel VPageBreak"
	  End Get
	End Property

  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class

#End Region

#Region "_WallsType"

	''' <summary>
	''' Last type in the file, following the plain pattern: Id 'excel.walls' from Name 'Excel
	''' Walls', IsReferenceType True, a Result factory and a forwarding IsTypeFor.
	''' </summary>
	<Export(GetType(IResultType))>
Public Class ExcelWallsType
		Inherits AbstractExcelResultType

  Public Shared ReadOnly Property Id As String
	  Get
		Return "excel.walls"
	  End Get
	End Property

  Public Overrides ReadOnly Property TypeId As String
	  Get
		Return Id
	  End Get
	End Property

  Public Overrides ReadOnly Property IsReferenceType As Boolean
	  Get
		Return True
	  End Get
	End Property
  Public Overrides ReadOnly Property Name As String
	  Get
		Return "Excel Walls"
	  End Get
	End Property

  Public Shared Function Result(ByVal o As Object) As Result
	  Dim ref As New Result(o)
	  ref.TypeId = Id
	  Return ref
	End Function
  Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
	  Return MyBase.IsTypeFor(obj)
	End Function
End Class

#End Region
End Namespace
