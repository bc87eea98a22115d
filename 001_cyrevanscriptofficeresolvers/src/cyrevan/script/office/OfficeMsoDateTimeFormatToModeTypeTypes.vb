' Defines result-type descriptors for Office values and publishes each one to MEF through an
' Export attribute for the IResultType contract, so a container that imports that contract finds
' every class here without a hand-kept registration list. Each descriptor pairs a shared Id string
' with an instance TypeId that returns it, adds a display Name, and sets a flag telling the base
' AbstractOfficeResultType how to treat its values. The shared Result factory turns a raw Object
' into a Result and stamps the Id onto its TypeId, so a tagged Result always matches the TypeId of
' the descriptor that made it. Every class except OfficeMsoEnvelopeType marks itself as an enum
' type and builds results with the two-argument Result constructor. OfficeMsoEnvelopeType marks
' itself as a reference type and uses the one-argument constructor instead.
Option Explicit On
Option Strict On

Imports cyrevan.script.office.resolvers
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Namespace Global.cyrevan.script.office

    ''' <summary>
    ''' Descriptor for values tagged "office.msodatetimeformat". The Export attribute publishes it
    ''' under IResultType rather than its own class type, so importers reach it only through that
    ''' interface, and the overrides below are the members they actually call.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoDateTimeFormatType : Inherits AbstractOfficeResultType
        ''' <summary>
        ''' Forwards to the shared Id so the instance view and the static view cannot disagree.
        ''' Callers holding only the class name use Id, callers holding an IResultType use TypeId,
        ''' and both yield "office.msodatetimeformat".
        ''' </summary>
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        ''' <summary>
        ''' Returning True marks this type's values as enum-valued to the base class and to any code
        ''' asking through IResultType. IsReferenceType is not overridden here, so its value comes
        ''' from AbstractOfficeResultType.
        ''' </summary>
        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Shared so that the Result factory below, which runs without an instance, can stamp the
        ''' same string. The pattern throughout the namespace is "office." followed by the
        ''' lowercased Name without its "Office " prefix, e.g. "Office MsoDateTimeFormat" gives
        ''' "office.msodatetimeformat"; keep the two in step when renaming.
        ''' </summary>
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msodatetimeformat"
            End Get
        End Property
        ''' <summary>
        ''' Display label only. Nothing in this class compares against it, unlike Id, which is
        ''' written onto every Result the class creates.
        ''' </summary>
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoDateTimeFormat"
            End Get
        End Property
        ''' <summary>
        ''' Builds a tagged result from any object o, for example a boxed integer, with no instance
        ''' of this class needed. Nothing goes in as the first constructor argument and o as the
        ''' second, and each call returns a fresh Result.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            ' Assigning the Id here is what links the returned Result to this descriptor. Because
            ' TypeId returns the same string, a Result made here matches this class's TypeId by
            ' construction.
            r.TypeId = Id
            Return r
        End Function
        ''' <summary>
        ''' Pure pass-through: whether obj belongs to this type is decided entirely by
        ''' AbstractOfficeResultType.IsTypeFor, so any type-specific test has to replace the base
        ''' call here.
        ''' </summary>
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msodistributecmd". It follows the same shape as the class above: an
    ''' enum flag, a shared Id mirrored by TypeId, and a factory that tags with that Id.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoDistributeCmdType : Inherits AbstractOfficeResultType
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

        ''' <summary>
        ''' The lowercase key "office.msodistributecmd" is the value stamped by Result below.
        ''' Changing it changes the tag on every result this class produces, while Name stays as it
        ''' was.
        ''' </summary>
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msodistributecmd"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoDistributeCmd"
            End Get
        End Property
        ''' <summary>
        ''' Wraps o with Nothing as the first constructor argument, then tags it as
        ''' "office.msodistributecmd". No validation happens, so a null o is passed to the Result
        ''' constructor as is.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msodocinspectorstatus", discovered through its IResultType export and
    ''' flagged as an enum type.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoDocInspectorStatusType : Inherits AbstractOfficeResultType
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

        ''' <summary>
        ''' Returned by both the shared Id and the instance TypeId; the string is "office." followed
        ''' by the lowercased "MsoDocInspectorStatus".
        ''' </summary>
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msodocinspectorstatus"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoDocInspectorStatus"
            End Get
        End Property
        ''' <summary>
        ''' Same two-step construction as the other enum descriptors: the two-argument Result
        ''' constructor with Nothing first, then the TypeId set to "office.msodocinspectorstatus".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        ''' <summary>
        ''' Classification is inherited unchanged from AbstractOfficeResultType.
        ''' </summary>
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msodocproperties". Although the name is plural, it is flagged as an
    ''' enum type like its neighbours, not as a reference type.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoDocPropertiesType : Inherits AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        ''' <summary>
        ''' True here routes values of this type through whatever enum handling the base class and
        ''' its consumers apply.
        ''' </summary>
        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msodocproperties"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoDocProperties"
            End Get
        End Property
        ''' <summary>
        ''' Tags o as "office.msodocproperties". The Result is created fresh on each call, so two
        ''' calls with the same o yield two distinct Result objects.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msoeditingtype". The class name ends in TypeType because the Mso name
    ''' already ends in Type and each class name appends Type.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoEditingTypeType : Inherits AbstractOfficeResultType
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

        ''' <summary>
        ''' Follows the Id rule exactly: "Office MsoEditingType" maps to "office.msoeditingtype",
        ''' keeping the trailing "type" that belongs to the Mso name.
        ''' </summary>
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msoeditingtype"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoEditingType"
            End Get
        End Property
        ''' <summary>
        ''' Factory stamping "office.msoeditingtype" on a new Result built from Nothing and o.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msoencoding", registered for import under IResultType.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoEncodingType : Inherits AbstractOfficeResultType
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

        ''' <summary>
        ''' Shared key for this descriptor; TypeId above returns exactly this string.
        ''' </summary>
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msoencoding"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoEncoding"
            End Get
        End Property
        ''' <summary>
        ''' Builds an "office.msoencoding" result. Option Strict On does not restrict the argument,
        ''' because the parameter is typed Object and any value widens to it.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msoenvelope", the one class in this file that marks itself as a
    ''' reference type instead of an enum type. Its factory also uses a different Result
    ''' constructor, so it is not interchangeable with its neighbours when editing by copy.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoEnvelopeType : Inherits AbstractOfficeResultType
        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property
        ''' <summary>
        ''' Overrides IsReferenceType, not IsEnumType. IsEnumType is therefore left to the base
        ''' class, so code that distinguishes enum results from reference results treats this type
        ''' on the reference side.
        ''' </summary>
        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Shared key "office.msoenvelope". It follows the same lowercase pattern as the enum
        ''' descriptors even though the kind of value differs.
        ''' </summary>
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msoenvelope"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoEnvelope"
            End Get
        End Property
        ''' <summary>
        ''' Unlike every other factory in this file, this one calls the one-argument Result
        ''' constructor with o alone. Switching it to the two-argument form used for enums would
        ''' build the Result differently from how this descriptor has always done it.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(o)
            r.TypeId = Id
            Return r
        End Function
        ''' <summary>
        ''' Reference handling does not change classification: IsTypeFor still defers wholly to the
        ''' base implementation.
        ''' </summary>
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msoextrainfomethod", flagged as an enum type.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoExtraInfoMethodType : Inherits AbstractOfficeResultType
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

        ''' <summary>
        ''' Id "office.msoextrainfomethod"; TypeId above forwards to it, so the two stay equal.
        ''' </summary>
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msoextrainfomethod"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoExtraInfoMethod"
            End Get
        End Property
        ''' <summary>
        ''' Two-argument construction with Nothing first, followed by the
        ''' "office.msoextrainfomethod" tag.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msoextrusioncolortype"; the class name doubles Type for the same
    ''' reason as OfficeMsoEditingTypeType.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoExtrusionColorTypeType : Inherits AbstractOfficeResultType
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

        ''' <summary>
        ''' The key keeps "colortype" from the Mso name and drops the class-name suffix, giving
        ''' "office.msoextrusioncolortype".
        ''' </summary>
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msoextrusioncolortype"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoExtrusionColorType"
            End Get
        End Property
        ''' <summary>
        ''' Tags o as "office.msoextrusioncolortype"; no instance is required.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msofareastlinebreaklanguageid", the longest key in this file; it is
    ''' still built by the same lowercase rule.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoFarEastLineBreakLanguageIDType : Inherits AbstractOfficeResultType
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

        ''' <summary>
        ''' "Office MsoFarEastLineBreakLanguageID" lowercases to
        ''' "office.msofareastlinebreaklanguageid"; the trailing "ID" becomes "id".
        ''' </summary>
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msofareastlinebreaklanguageid"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoFarEastLineBreakLanguageID"
            End Get
        End Property
        ''' <summary>
        ''' Enum-style construction, then the "office.msofareastlinebreaklanguageid" tag.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msofeatureinstall", exported for IResultType and flagged as an enum
    ''' type.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoFeatureInstallType : Inherits AbstractOfficeResultType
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

        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msofeatureinstall"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoFeatureInstall"
            End Get
        End Property
        ''' <summary>
        ''' Returns a new Result for o tagged "office.msofeatureinstall".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msofiledialogtype", one of two file-dialog descriptors here. Each has
    ''' its own Id, so their results carry different tags.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoFileDialogTypeType : Inherits AbstractOfficeResultType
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

        ''' <summary>
        ''' Must differ from "office.msofiledialogview" below; two descriptors sharing an Id would
        ''' stamp indistinguishable tags.
        ''' </summary>
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msofiledialogtype"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoFileDialogType"
            End Get
        End Property
        ''' <summary>
        ''' Tags o as "office.msofiledialogtype" after two-argument construction.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msofiledialogview", the companion to the file-dialog type descriptor
    ''' above.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoFileDialogViewType : Inherits AbstractOfficeResultType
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

        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msofiledialogview"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoFileDialogView"
            End Get
        End Property
        ''' <summary>
        ''' Same factory shape; only the stamped Id "office.msofiledialogview" differs.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msofilenewaction", flagged as an enum type.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoFileNewActionType : Inherits AbstractOfficeResultType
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

        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msofilenewaction"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoFileNewAction"
            End Get
        End Property
        ''' <summary>
        ''' Wraps o and stamps "office.msofilenewaction".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msofilenewsection"; it pairs with the file-new action descriptor but
    ''' keeps a separate key.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoFileNewSectionType : Inherits AbstractOfficeResultType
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

        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msofilenewsection"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoFileNewSection"
            End Get
        End Property
        ''' <summary>
        ''' Tags o as "office.msofilenewsection"; the Result is created fresh on each call.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msofilltype"; the class name carries the doubled Type suffix.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoFillTypeType : Inherits AbstractOfficeResultType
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

        ''' <summary>
        ''' For example, Name "Office MsoFillType" yields Id "office.msofilltype": drop "Office ",
        ''' lowercase the rest, prefix "office.".
        ''' </summary>
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msofilltype"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoFillType"
            End Get
        End Property
        ''' <summary>
        ''' Builds the Result with Nothing and o, then tags it "office.msofilltype".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msofiltercomparison", flagged as an enum type.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoFilterComparisonType : Inherits AbstractOfficeResultType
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

        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msofiltercomparison"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoFilterComparison"
            End Get
        End Property
        ''' <summary>
        ''' Tags o as "office.msofiltercomparison".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msofilterconjunction"; it sits beside the comparison descriptor with
    ''' a distinct Id.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoFilterConjunctionType : Inherits AbstractOfficeResultType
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

        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msofilterconjunction"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoFilterConjunction"
            End Get
        End Property
        ''' <summary>
        ''' Two-argument construction, then the "office.msofilterconjunction" tag.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msoflipcmd", flagged as an enum type like "office.msodistributecmd".
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoFlipCmdType : Inherits AbstractOfficeResultType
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

        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msoflipcmd"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoFlipCmd"
            End Get
        End Property
        ''' <summary>
        ''' Wraps o and stamps "office.msoflipcmd"; o is not inspected.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msofontlanguageindex", exported under IResultType.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoFontLanguageIndexType : Inherits AbstractOfficeResultType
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

        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msofontlanguageindex"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoFontLanguageIndex"
            End Get
        End Property
        ''' <summary>
        ''' Tags o as "office.msofontlanguageindex" on a freshly built Result.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msogradientcolortype"; it pairs with the gradient style descriptor
    ''' below.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoGradientColorTypeType : Inherits AbstractOfficeResultType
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

        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msogradientcolortype"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoGradientColorType"
            End Get
        End Property
        ''' <summary>
        ''' Enum-style construction tagged "office.msogradientcolortype".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msogradientstyle", flagged as an enum type.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoGradientStyleType : Inherits AbstractOfficeResultType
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

        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msogradientstyle"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoGradientStyle"
            End Get
        End Property
        ''' <summary>
        ''' Tags o as "office.msogradientstyle".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msohorizontalanchor", flagged as an enum type.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoHorizontalAnchorType : Inherits AbstractOfficeResultType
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

        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msohorizontalanchor"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoHorizontalAnchor"
            End Get
        End Property
        ''' <summary>
        ''' Wraps o and stamps "office.msohorizontalanchor".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msohyperlinktype"; the class name doubles Type.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoHyperlinkTypeType : Inherits AbstractOfficeResultType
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

        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msohyperlinktype"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoHyperlinkType"
            End Get
        End Property
        ''' <summary>
        ''' Tags o as "office.msohyperlinktype" after two-argument construction.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msoicontype", flagged as an enum type.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoIconTypeType : Inherits AbstractOfficeResultType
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

        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msoicontype"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoIconType"
            End Get
        End Property
        ''' <summary>
        ''' Returns a new "office.msoicontype" Result wrapping o.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msolanguageid". Its key differs from
    ''' "office.msofareastlinebreaklanguageid", so the two never share a tag.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoLanguageIDType : Inherits AbstractOfficeResultType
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

        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msolanguageid"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoLanguageID"
            End Get
        End Property
        ''' <summary>
        ''' Tags o as "office.msolanguageid".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msolightrigtype", exported under IResultType.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoLightRigTypeType : Inherits AbstractOfficeResultType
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

        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msolightrigtype"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoLightRigType"
            End Get
        End Property
        ''' <summary>
        ''' Two-argument construction tagged "office.msolightrigtype".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msolinedashstyle"; it is kept apart from the line style descriptor
    ''' below by its Id.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoLineDashStyleType : Inherits AbstractOfficeResultType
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

        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msolinedashstyle"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoLineDashStyle"
            End Get
        End Property
        ''' <summary>
        ''' Tags o as "office.msolinedashstyle".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msolinestyle", flagged as an enum type.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoLineStyleType : Inherits AbstractOfficeResultType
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

        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msolinestyle"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoLineStyle"
            End Get
        End Property
        ''' <summary>
        ''' Wraps o and stamps "office.msolinestyle".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msomenuanimation", flagged as an enum type.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoMenuAnimationType : Inherits AbstractOfficeResultType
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

        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msomenuanimation"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoMenuAnimation"
            End Get
        End Property
        ''' <summary>
        ''' Tags o as "office.msomenuanimation" on a fresh Result.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msometapropertytype"; the class name doubles Type.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoMetaPropertyTypeType : Inherits AbstractOfficeResultType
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

        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msometapropertytype"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoMetaPropertyType"
            End Get
        End Property
        ''' <summary>
        ''' Enum-style construction tagged "office.msometapropertytype".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msomixedtype", flagged as an enum type like the rest except the
    ''' envelope descriptor.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoMixedTypeType : Inherits AbstractOfficeResultType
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

        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msomixedtype"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoMixedType"
            End Get
        End Property
        ''' <summary>
        ''' Tags o as "office.msomixedtype".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for "office.msomodetype", the last in this file, built to the same enum pattern
    ''' as the others.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoModeTypeType : Inherits AbstractOfficeResultType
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

        ''' <summary>
        ''' Shared key "office.msomodetype", returned unchanged by TypeId.
        ''' </summary>
        Public Shared ReadOnly Property Id As String
            Get
                Return "office.msomodetype"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office MsoModeType"
            End Get
        End Property
        ''' <summary>
        ''' Builds the Result from Nothing and o, then stamps "office.msomodetype".
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As Result
            Dim r As Result = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function
        ''' <summary>
        ''' Like every descriptor here, it leaves classification to
        ''' AbstractOfficeResultType.IsTypeFor.
        ''' </summary>
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

End Namespace
