' Registers 34 result-type descriptors with MEF, each exported under the IResultType contract and
' derived from AbstractOfficeResultType. The first 29 classes set IsEnumType and the last 5 set
' IsReferenceType, and that choice also decides which Result constructor their shared Result
' factory calls. Every class keeps one Id string that both its shared Id property and its instance
' TypeId return, so a Result built by the factory carries the same key a composed instance
' reports. The classes share no state and need no call order, and each leaves type matching wholly
' to the base class.
Imports cyrevan.script.office.resolvers
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Namespace Global.cyrevan.script.office

	''' <summary>
	''' The Export attribute lets a System.ComponentModel.Composition catalog discover this class as
	''' an IResultType. The container builds it through its implicit parameterless constructor, so a
	''' constructor with parameters and no parameterless one would stop composition unless it is
	''' marked as an importing constructor.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeMsoSignatureSubsetType : Inherits AbstractOfficeResultType
		''' <summary>
		''' Instance view of the shared Id, so code holding a composed instance and code calling the
		''' shared members see one string. Edit the literal in Id, not here.
		''' </summary>
		Public Overrides ReadOnly Property TypeId As String
			Get
				Return Id
			End Get
		End Property
		''' <summary>
		''' Returning True marks this descriptor as enum-valued. IsReferenceType is not overridden
		''' and keeps whatever the base class returns.
		''' </summary>
		Public Overrides ReadOnly Property IsEnumType As Boolean
			Get
				Return True
			End Get
		End Property
		''' <summary>
		''' Shared, so callers can get the key without a composed instance. Each key is office.
		''' followed by the Name string with its leading Office removed and lowercased: Office
		''' MsoSignatureSubset becomes office.msosignaturesubset.
		''' </summary>
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.msosignaturesubset"
			End Get
		End Property
		''' <summary>
		''' Kept apart from Id, so changing this label leaves TypeId and every stamped Result
		''' unchanged.
		''' </summary>
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office MsoSignatureSubset"
			End Get
		End Property
        ''' <summary>
        ''' Shared factory that wraps a value and stamps it with this descriptor's key. Nothing
        ''' checks o, so Nothing or a value of an unrelated kind is wrapped the same way.
        ''' </summary>
        Public Shared Function Result(o As Object) As Result
            ' Enum descriptors call the two-argument constructor with Nothing first and the value
            ' second. The reference descriptors at the end of the namespace pass the value alone.
            Dim r As New Result(Nothing, o)
            ' TypeId is assigned after construction, so the returned Result reports this class's
            ' key whatever the constructor left in that property.
            r.TypeId = Id
            Return r
        End Function
		''' <summary>
		''' Adds no condition of its own. The answer for obj, including Nothing, is exactly what
		''' AbstractOfficeResultType.IsTypeFor returns.
		''' </summary>
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Enum descriptor whose class name ends in TypeType because the described name already ends in
	''' Type. The key keeps a single Type, giving office.msosoftedgetype.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeMsoSoftEdgeTypeType : Inherits AbstractOfficeResultType
		Public Overrides ReadOnly Property TypeId As String
			Get
				Return Id
			End Get
		End Property
		Public Overrides ReadOnly Property IsEnumType As Boolean
			Get
				Return True
			End Get
		End Property
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.msosoftedgetype"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office MsoSoftEdgeType"
			End Get
		End Property
        ''' <summary>
        ''' Same construction as the first class: Nothing, then o, then the office.msosoftedgetype
        ''' stamp that TypeId also returns.
        ''' </summary>
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Enum descriptor with the longest key in this namespace. Its class name also doubles Type,
	''' while Name and Id carry it once.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeMsoSyncConflictResolutionTypeType : Inherits AbstractOfficeResultType
		Public Overrides ReadOnly Property TypeId As String
			Get
				Return Id
			End Get
		End Property
		Public Overrides ReadOnly Property IsEnumType As Boolean
			Get
				Return True
			End Get
		End Property
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.msosyncconflictresolutiontype"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office MsoSyncConflictResolutionType"
			End Get
		End Property
        ''' <summary>
        ''' A Result stamped here says office.msosyncconflictresolutiontype. Renaming the class
        ''' would not change that, because only the Id literal feeds the stamp.
        ''' </summary>
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
		''' <summary>
		''' Pure delegation. Any change in how matching works must be made in the base method,
		''' because none of the overrides in this namespace adds logic.
		''' </summary>
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Enum descriptor for MsoSyncErrorType, one of five consecutive sync-related descriptors whose
	''' keys all begin office.msosync and differ only in the remainder.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeMsoSyncErrorTypeType : Inherits AbstractOfficeResultType
		Public Overrides ReadOnly Property TypeId As String
			Get
				Return Id
			End Get
		End Property
		Public Overrides ReadOnly Property IsEnumType As Boolean
			Get
				Return True
			End Get
		End Property
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.msosyncerrortype"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office MsoSyncErrorType"
			End Get
		End Property
        ''' <summary>
        ''' The value is wrapped without inspection. The second constructor argument receives o
        ''' unchanged, and the first is always Nothing for enum descriptors.
        ''' </summary>
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Enum descriptor keyed office.msosynceventtype. Like its sync neighbours it shows only the
	''' lowercase key and a spaced Name, with no extra members.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeMsoSyncEventTypeType : Inherits AbstractOfficeResultType
		Public Overrides ReadOnly Property TypeId As String
			Get
				Return Id
			End Get
		End Property
		Public Overrides ReadOnly Property IsEnumType As Boolean
			Get
				Return True
			End Get
		End Property
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.msosynceventtype"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office MsoSyncEventType"
			End Get
		End Property
        ''' <summary>
        ''' Because this method is Shared it needs no composed instance, so callers may stamp
        ''' results with this key even when no container built the class.
        ''' </summary>
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Enum descriptor for MsoSyncStatusType. Its TypeId and shared Id return the same literal, so
	''' the two cannot drift apart unless TypeId is edited to stop returning Id.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeMsoSyncStatusTypeType : Inherits AbstractOfficeResultType
		Public Overrides ReadOnly Property TypeId As String
			Get
				Return Id
			End Get
		End Property
		Public Overrides ReadOnly Property IsEnumType As Boolean
			Get
				Return True
			End Get
		End Property
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.msosyncstatustype"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office MsoSyncStatusType"
			End Get
		End Property
        ''' <summary>
        ''' Construction order matters only in that TypeId is written last. Moving the assignment
        ''' before the constructor call is impossible, since r does not exist until New runs.
        ''' </summary>
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Enum descriptor for MsoSyncVersionType, the last of the sync group. Its key
	''' office.msosyncversiontype follows the same lowercase rule as the others.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeMsoSyncVersionTypeType : Inherits AbstractOfficeResultType
		Public Overrides ReadOnly Property TypeId As String
			Get
				Return Id
			End Get
		End Property
		Public Overrides ReadOnly Property IsEnumType As Boolean
			Get
				Return True
			End Get
		End Property
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.msosyncversiontype"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office MsoSyncVersionType"
			End Get
		End Property
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Enum descriptor for MsoTabStopType. The class name adds a trailing Type, and the key drops
	''' only that added suffix.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeMsoTabStopTypeType : Inherits AbstractOfficeResultType
		Public Overrides ReadOnly Property TypeId As String
			Get
				Return Id
			End Get
		End Property
		Public Overrides ReadOnly Property IsEnumType As Boolean
			Get
				Return True
			End Get
		End Property
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.msotabstoptype"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office MsoTabStopType"
			End Get
		End Property
        ''' <summary>
        ''' Returns a new Result on every call. Nothing is cached, so two calls with the same o give
        ''' two separate objects.
        ''' </summary>
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Enum descriptor whose described name, MsoTargetBrowser, does not end in Type. The class name
	''' therefore ends in a single Type, and the key is office.msotargetbrowser.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeMsoTargetBrowserType : Inherits AbstractOfficeResultType
		Public Overrides ReadOnly Property TypeId As String
			Get
				Return Id
			End Get
		End Property
		Public Overrides ReadOnly Property IsEnumType As Boolean
			Get
				Return True
			End Get
		End Property
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.msotargetbrowser"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office MsoTargetBrowser"
			End Get
		End Property
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Enum descriptor for MsoTextCaps, the first of a run of text-related descriptors whose keys
	''' all begin office.msotext.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeMsoTextCapsType : Inherits AbstractOfficeResultType
		Public Overrides ReadOnly Property TypeId As String
			Get
				Return Id
			End Get
		End Property
		Public Overrides ReadOnly Property IsEnumType As Boolean
			Get
				Return True
			End Get
		End Property
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.msotextcaps"
			End Get
		End Property
		''' <summary>
		''' Worked case of the key rule: Office MsoTextCaps minus Office, lowercased and prefixed,
		''' is office.msotextcaps, the literal in Id above.
		''' </summary>
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office MsoTextCaps"
			End Get
		End Property
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Enum descriptor keyed office.msotextchangecase. Like all enum classes here, it sets
	''' IsEnumType and builds results with the two-argument constructor.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeMsoTextChangeCaseType : Inherits AbstractOfficeResultType
		Public Overrides ReadOnly Property TypeId As String
			Get
				Return Id
			End Get
		End Property
		Public Overrides ReadOnly Property IsEnumType As Boolean
			Get
				Return True
			End Get
		End Property
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.msotextchangecase"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office MsoTextChangeCase"
			End Get
		End Property
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Enum descriptor for MsoTextCharWrap. Only the key, label and enum flag distinguish it from
	''' its neighbours.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeMsoTextCharWrapType : Inherits AbstractOfficeResultType
		Public Overrides ReadOnly Property TypeId As String
			Get
				Return Id
			End Get
		End Property
		Public Overrides ReadOnly Property IsEnumType As Boolean
			Get
				Return True
			End Get
		End Property
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.msotextcharwrap"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office MsoTextCharWrap"
			End Get
		End Property
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Enum descriptor for MsoTextDirection. Its class name appends Type to the described name,
	''' which itself has no Type suffix.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeMsoTextDirectionType : Inherits AbstractOfficeResultType
		Public Overrides ReadOnly Property TypeId As String
			Get
				Return Id
			End Get
		End Property
		Public Overrides ReadOnly Property IsEnumType As Boolean
			Get
				Return True
			End Get
		End Property
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.msotextdirection"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office MsoTextDirection"
			End Get
		End Property
        ''' <summary>
        ''' The stamp written here is office.msotextdirection. Code that later reads TypeId off the
        ''' Result sees this string, not the class name.
        ''' </summary>
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Enum descriptor keyed office.msotexteffectalignment. The Name keeps the mixed-case spelling
	''' MsoTextEffectAlignment, while the key is fully lowercase.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeMsoTextEffectAlignmentType : Inherits AbstractOfficeResultType
		Public Overrides ReadOnly Property TypeId As String
			Get
				Return Id
			End Get
		End Property
		Public Overrides ReadOnly Property IsEnumType As Boolean
			Get
				Return True
			End Get
		End Property
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.msotexteffectalignment"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office MsoTextEffectAlignment"
			End Get
		End Property
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Enum descriptor for MsoTextFontAlign. Its key is built by the same Name-to-Id rule as the
	''' other text descriptors.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeMsoTextFontAlignType : Inherits AbstractOfficeResultType
		Public Overrides ReadOnly Property TypeId As String
			Get
				Return Id
			End Get
		End Property
		Public Overrides ReadOnly Property IsEnumType As Boolean
			Get
				Return True
			End Get
		End Property
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.msotextfontalign"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office MsoTextFontAlign"
			End Get
		End Property
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
		''' <summary>
		''' The override only forwards to the base. Removing it entirely would leave the same
		''' behaviour, since the base method is what runs either way.
		''' </summary>
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Enum descriptor keyed office.msotextorientation. It sits between font alignment and strike
	''' in the alphabetical run of text descriptors.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeMsoTextOrientationType : Inherits AbstractOfficeResultType
		Public Overrides ReadOnly Property TypeId As String
			Get
				Return Id
			End Get
		End Property
		Public Overrides ReadOnly Property IsEnumType As Boolean
			Get
				Return True
			End Get
		End Property
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.msotextorientation"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office MsoTextOrientation"
			End Get
		End Property
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Enum descriptor for MsoTextStrike. Its single-word remainder shows the key rule applies the
	''' same way to short names.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeMsoTextStrikeType : Inherits AbstractOfficeResultType
		Public Overrides ReadOnly Property TypeId As String
			Get
				Return Id
			End Get
		End Property
		Public Overrides ReadOnly Property IsEnumType As Boolean
			Get
				Return True
			End Get
		End Property
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.msotextstrike"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office MsoTextStrike"
			End Get
		End Property
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Enum descriptor keyed office.msotexttabalign, distinct from office.msotabstoptype earlier in
	''' the namespace although both relate to tabs by name.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeMsoTextTabAlignType : Inherits AbstractOfficeResultType
		Public Overrides ReadOnly Property TypeId As String
			Get
				Return Id
			End Get
		End Property
		Public Overrides ReadOnly Property IsEnumType As Boolean
			Get
				Return True
			End Get
		End Property
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.msotexttabalign"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office MsoTextTabAlign"
			End Get
		End Property
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Enum descriptor for MsoTextUnderlineType. The class name doubles Type, and the key ends
	''' office.msotextunderlinetype with one.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeMsoTextUnderlineTypeType : Inherits AbstractOfficeResultType
		Public Overrides ReadOnly Property TypeId As String
			Get
				Return Id
			End Get
		End Property
		Public Overrides ReadOnly Property IsEnumType As Boolean
			Get
				Return True
			End Get
		End Property
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.msotextunderlinetype"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office MsoTextUnderlineType"
			End Get
		End Property
        ''' <summary>
        ''' Wraps o exactly as the other enum factories do. Only the stamped key differs, so a
        ''' Result's origin is visible only through TypeId.
        ''' </summary>
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Enum descriptor for MsoTextureAlignment, whose key office.msotexturealignment differs from
	''' office.msotexteffectalignment only in the middle segment.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeMsoTextureAlignmentType : Inherits AbstractOfficeResultType
		Public Overrides ReadOnly Property TypeId As String
			Get
				Return Id
			End Get
		End Property
		Public Overrides ReadOnly Property IsEnumType As Boolean
			Get
				Return True
			End Get
		End Property
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.msotexturealignment"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office MsoTextureAlignment"
			End Get
		End Property
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Enum descriptor whose class name doubles Type. Its key office.msotexturetype is the texture
	''' counterpart of the alignment key just above.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeMsoTextureTypeType : Inherits AbstractOfficeResultType
		Public Overrides ReadOnly Property TypeId As String
			Get
				Return Id
			End Get
		End Property
		Public Overrides ReadOnly Property IsEnumType As Boolean
			Get
				Return True
			End Get
		End Property
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.msotexturetype"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office MsoTextureType"
			End Get
		End Property
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Enum descriptor keyed office.msothemecolorindex. The next class has the longer
	''' office.msothemecolorschemeindex, so the two keys differ only by scheme.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeMsoThemeColorIndexType : Inherits AbstractOfficeResultType
		Public Overrides ReadOnly Property TypeId As String
			Get
				Return Id
			End Get
		End Property
		Public Overrides ReadOnly Property IsEnumType As Boolean
			Get
				Return True
			End Get
		End Property
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.msothemecolorindex"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office MsoThemeColorIndex"
			End Get
		End Property
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Enum descriptor for MsoThemeColorSchemeIndex. Its key adds scheme to the theme colour key
	''' before it, keeping the two lookups separate.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeMsoThemeColorSchemeIndexType : Inherits AbstractOfficeResultType
		Public Overrides ReadOnly Property TypeId As String
			Get
				Return Id
			End Get
		End Property
		Public Overrides ReadOnly Property IsEnumType As Boolean
			Get
				Return True
			End Get
		End Property
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.msothemecolorschemeindex"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office MsoThemeColorSchemeIndex"
			End Get
		End Property
        ''' <summary>
        ''' Static factory: Nothing, then the value, then this key stamped on the result, all in one
        ''' call with no side effects elsewhere.
        ''' </summary>
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Enum descriptor for MsoTriState. Its class name appends Type to a name without that suffix,
	''' and the key is office.msotristate.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeMsoTriStateType : Inherits AbstractOfficeResultType
		Public Overrides ReadOnly Property TypeId As String
			Get
				Return Id
			End Get
		End Property
		Public Overrides ReadOnly Property IsEnumType As Boolean
			Get
				Return True
			End Get
		End Property
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.msotristate"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office MsoTriState"
			End Get
		End Property
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
		''' <summary>
		''' No extra test on obj here either. Whether a value counts as a tri-state is decided
		''' entirely by the inherited implementation.
		''' </summary>
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Enum descriptor keyed office.msoverticalanchor, built by the same lowercase rule as its
	''' neighbours.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeMsoVerticalAnchorType : Inherits AbstractOfficeResultType
		Public Overrides ReadOnly Property TypeId As String
			Get
				Return Id
			End Get
		End Property
		Public Overrides ReadOnly Property IsEnumType As Boolean
			Get
				Return True
			End Get
		End Property
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.msoverticalanchor"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office MsoVerticalAnchor"
			End Get
		End Property
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Enum descriptor for MsoWarpFormat. Its key and label differ from those of the other classes,
	''' and every member follows the common enum pattern.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeMsoWarpFormatType : Inherits AbstractOfficeResultType
		Public Overrides ReadOnly Property TypeId As String
			Get
				Return Id
			End Get
		End Property
		Public Overrides ReadOnly Property IsEnumType As Boolean
			Get
				Return True
			End Get
		End Property
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.msowarpformat"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office MsoWarpFormat"
			End Get
		End Property
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Enum descriptor for MsoWizardActType, which doubles Type in the class name. Its key is
	''' office.msowizardacttype.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeMsoWizardActTypeType : Inherits AbstractOfficeResultType
		Public Overrides ReadOnly Property TypeId As String
			Get
				Return Id
			End Get
		End Property
		Public Overrides ReadOnly Property IsEnumType As Boolean
			Get
				Return True
			End Get
		End Property
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.msowizardacttype"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office MsoWizardActType"
			End Get
		End Property
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Enum descriptor keyed office.msowizardmsgtype. It pairs by name with the wizard act
	''' descriptor above, but the two keys differ after msowizard.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeMsoWizardMsgTypeType : Inherits AbstractOfficeResultType
		Public Overrides ReadOnly Property TypeId As String
			Get
				Return Id
			End Get
		End Property
		Public Overrides ReadOnly Property IsEnumType As Boolean
			Get
				Return True
			End Get
		End Property
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.msowizardmsgtype"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office MsoWizardMsgType"
			End Get
		End Property
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Last enum descriptor in the namespace, for MsoZOrderCmd. The classes after it switch to
	''' reference descriptors, which use a different flag and factory constructor.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeMsoZOrderCmdType : Inherits AbstractOfficeResultType
		Public Overrides ReadOnly Property TypeId As String
			Get
				Return Id
			End Get
		End Property
		Public Overrides ReadOnly Property IsEnumType As Boolean
			Get
				Return True
			End Get
		End Property
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.msozordercmd"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office MsoZOrderCmd"
			End Get
		End Property
        ''' <summary>
        ''' Two-argument construction for the final enum key office.msozordercmd. The reference
        ''' factories below take one argument instead.
        ''' </summary>
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' First of the five reference descriptors. It overrides IsReferenceType instead of IsEnumType,
	''' and its factory uses the single-argument Result constructor.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeNewFileType : Inherits AbstractOfficeResultType
		Public Overrides ReadOnly Property TypeId As String
			Get
				Return Id
			End Get
		End Property
		''' <summary>
		''' True here marks a reference type. IsEnumType keeps its base value for this class and the
		''' four after it.
		''' </summary>
		Public Overrides ReadOnly Property IsReferenceType As Boolean
			Get
				Return True
			End Get
		End Property
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.newfile"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office NewFile"
			End Get
		End Property
        Public Shared Function Result(o As Object) As Result
            ' Only the value is passed, with no leading Nothing. Switching to the enum-style
            ' two-argument form would change what the constructor receives for every reference
            ' descriptor that copies this line.
            Dim r As New Result(o)
            r.TypeId = Id
            Return r
        End Function
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Reference descriptor keyed office.odsocolumns. It is the plural counterpart of the next
	''' class, and the two keys differ only by the trailing s.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeODSOColumnsType : Inherits AbstractOfficeResultType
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
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.odsocolumns"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office ODSOColumns"
			End Get
		End Property
        Public Shared Function Result(o As Object) As Result
            ' Single-argument construction, then the office.odsocolumns stamp. A Nothing value is
            ' passed through without a check.
            Dim r As New Result(o)
            r.TypeId = Id
            Return r
        End Function
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Reference descriptor keyed office.odsocolumn, singular. Keep it distinct from
	''' office.odsocolumns, since dropping or adding the s would give both classes one key.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeODSOColumnType : Inherits AbstractOfficeResultType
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
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.odsocolumn"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office ODSOColumn"
			End Get
		End Property
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(o)
            r.TypeId = Id
            Return r
        End Function
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Reference descriptor keyed office.odsofilters, the plural member of the last singular and
	''' plural pair in this namespace.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeODSOFiltersType : Inherits AbstractOfficeResultType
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
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.odsofilters"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office ODSOFilters"
			End Get
		End Property
        ''' <summary>
        ''' Same reference-style factory: the value goes to the one-argument constructor, and the
        ''' key is set afterwards so the Result reports office.odsofilters.
        ''' </summary>
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(o)
            r.TypeId = Id
            Return r
        End Function
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class
	''' <summary>
	''' Final reference descriptor, keyed office.odsofilter, the singular partner of the plural key
	''' just above.
	''' </summary>
	<Export(GetType(IResultType))>
	Public Class OfficeODSOFilterType : Inherits AbstractOfficeResultType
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
		Public Shared ReadOnly Property Id() As String
			Get
				Return "office.odsofilter"
			End Get
		End Property
		Public Overrides ReadOnly Property Name () AS String
			Get
				Return "Office ODSOFilter"
			End Get
		End Property
        ''' <summary>
        ''' Each call builds a fresh Result with only o passed in and stamps office.odsofilter,
        ''' matching what TypeId returns.
        ''' </summary>
        Public Shared Function Result(o As Object) As Result
            Dim r As New Result(o)
            r.TypeId = Id
            Return r
        End Function
		Public Overrides Function IsTypeFor ( obj As Object) As Boolean
			' Forwards to the base like every other class here, so the matching rules for this key
			' live entirely in AbstractOfficeResultType.
			Return MyBase.IsTypeFor(obj )
		End Function
	End Class

End Namespace
