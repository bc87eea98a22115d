' Declares a run of result-type descriptors, one for each Office Mso enumeration name. Each
' descriptor is exported through MEF under the IResultType contract, so a composition container
' can collect them without hand-written registration. Every descriptor has the same shape: a
' Shared Id string, an instance TypeId that returns that Id, a display Name, an IsEnumType flag
' set to True, and an IsTypeFor override that leaves the decision to AbstractOfficeResultType. The
' Shared Result factory is the other half of the path: it wraps a raw object in a Result and
' stamps it with the class's Id, so a value built by the factory and the exported descriptor carry
' the same id string. No state is kept beyond constant strings, and the only ordering is that the
' factory sets TypeId after the Result constructor runs, replacing whatever the constructor left
' there.
Imports cyrevan.script.office.resolvers
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Namespace Global.cyrevan.script.office
    ''' <summary>
    ''' Descriptor for MsoMoveRow values. The Export attribute lets a MEF catalog discover it as an
    ''' IResultType, so declaring a sibling class like this one is enough to make it visible to
    ''' composition. Without the attribute, composition would not see the class even though it still
    ''' compiles.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoMoveRowType
        Inherits AbstractOfficeResultType

        ''' <summary>
        ''' Instance-level id, read through the base type. It returns the Shared Id rather than
        ''' repeating the literal, so the two cannot drift apart and a Result stamped by the factory
        ''' below stays on the same string as this descriptor.
        ''' </summary>
        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        ''' <summary>
        ''' Fixed at True, as in every descriptor declared here, so anything reading IsEnumType
        ''' through the base type gets the same answer for all of them.
        ''' </summary>
        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Shared so that the factory can read the id without an instance. It follows the pattern
        ''' used throughout: "office." plus the label with its "Office " prefix dropped and the rest
        ''' lower-cased, so "Office MsoMoveRow" becomes "office.msomoverow".
        ''' </summary>
        Public Shared ReadOnly Property Id() As String
            Get
                Return "office.msomoverow"
            End Get
        End Property

        ''' <summary>
        ''' Human-readable label, kept apart from the id. It keeps the enumeration's mixed case and
        ''' the space after "Office", so it is not a drop-in substitute for TypeId.
        ''' </summary>
        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoMoveRow"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            ' Passes Nothing as the first constructor argument and the caller's object as the
            ' second. Nothing here checks that o is a MsoMoveRow value or non-null, so any object,
            ' including Nothing, still produces a Result.
            Dim res As New Result(Nothing, o)
            ' Stamping the id after construction is what ties the Result to this descriptor. For
            ' example, Result(3) returns a Result built around 3 whose TypeId is
            ' "office.msomoverow".
            res.TypeId = OfficeMsoMoveRowType.Id
            Return res
        End Function

        ''' <summary>
        ''' Overloads Overrides forwards straight to AbstractOfficeResultType.IsTypeFor, so matching
        ''' for this type is whatever the base decides; a type-specific test would belong in this
        ''' body.
        ''' </summary>
        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Exported MsoNumberedBulletStyle descriptor. It has the same members as the MsoMoveRow one
    ''' and differs only in its id, its label and the class its factory reads the id from.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoNumberedBulletStyleType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                Return "office.msonumberedbulletstyle"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoNumberedBulletStyle"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            ' Reads the id through OfficeMsoNumberedBulletStyleType by name. If this block is
            ' copied for a new enumeration, this reference must be renamed too, or the new class's
            ' Results carry "office.msonumberedbulletstyle".
            res.TypeId = OfficeMsoNumberedBulletStyleType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Exported MsoOLEMenuGroup descriptor, built on the same pattern as the classes above.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoOLEMenuGroupType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Lower-casing folds the acronym along with the rest, so "MsoOLEMenuGroup" gives
                ' "office.msoolemenugroup" and the label's capitals cannot be recovered from the
                ' id.
                Return "office.msoolemenugroup"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoOLEMenuGroup"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            ' Result(o) here yields a Result carrying o with TypeId "office.msoolemenugroup",
            ' whatever TypeId the constructor may have assigned.
            res.TypeId = OfficeMsoOLEMenuGroupType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' The class name ends in "TypeType" because the enumeration name MsoOrgChartLayoutType already
    ''' ends in "Type" and every class here appends another "Type".
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoOrgChartLayoutTypeType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' The doubling stays in the class name only: the id is
                ' "office.msoorgchartlayouttype", with a single "type".
                Return "office.msoorgchartlayouttype"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoOrgChartLayoutType"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = OfficeMsoOrgChartLayoutTypeType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Exported MsoOrgChartOrientation descriptor.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoOrgChartOrientationType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Ends with the same letters as "office.msoorientation" in the next class. The ids
                ' differ only as whole strings, so comparing just their tails would confuse the
                ' two.
                Return "office.msoorgchartorientation"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoOrgChartOrientation"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = OfficeMsoOrgChartOrientationType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Exported MsoOrientation descriptor. Its id is the shorter of the two orientation ids in this
    ''' namespace.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoOrientationType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                Return "office.msoorientation"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoOrientation"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            ' For example, Result(1) here stamps "office.msoorientation", not the org-chart
            ' orientation id above, because it reads OfficeMsoOrientationType.Id.
            res.TypeId = OfficeMsoOrientationType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Exported MsoParagraphAlignment descriptor.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoParagraphAlignmentType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' "Office MsoParagraphAlignment" maps to "office.msoparagraphalignment" under the
                ' shared naming pattern.
                Return "office.msoparagraphalignment"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoParagraphAlignment"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = OfficeMsoParagraphAlignmentType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            ' Delegates unchanged, so any difference in matching between this type and its
            ' siblings has to come from the base class.
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Exported MsoPathFormat descriptor.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoPathFormatType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                Return "office.msopathformat"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoPathFormat"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            ' Uses OfficeMsoPathFormatType.Id, so Results from this factory and the exported
            ' descriptor agree on "office.msopathformat".
            res.TypeId = OfficeMsoPathFormatType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Another doubled class name: the enumeration MsoPatternType plus the "Type" suffix gives
    ''' OfficeMsoPatternTypeType.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoPatternTypeType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' A single "type" in the id, "office.msopatterntype", matching the label rather
                ' than the class name.
                Return "office.msopatterntype"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoPatternType"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = OfficeMsoPatternTypeType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Exported MsoPermission descriptor.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoPermissionType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                Return "office.msopermission"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoPermission"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            ' The object is passed through untouched. A Nothing argument still yields a Result
            ' whose TypeId is "office.msopermission", so any null handling happens wherever the
            ' Result is consumed.
            Dim res As New Result(Nothing, o)
            res.TypeId = OfficeMsoPermissionType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Doubled name again: the enumeration MsoPictureColorType becomes the class
    ''' OfficeMsoPictureColorTypeType.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoPictureColorTypeType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' The id keeps a single "type": "office.msopicturecolortype".
                Return "office.msopicturecolortype"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoPictureColorType"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = OfficeMsoPictureColorTypeType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Exported MsoPresetCamera descriptor, the first of several "Preset" descriptors that differ
    ''' only in their strings.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoPresetCameraType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                Return "office.msopresetcamera"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoPresetCamera"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            ' Stamps "office.msopresetcamera" over whatever TypeId the constructor set.
            res.TypeId = OfficeMsoPresetCameraType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Exported MsoPresetExtrusionDirection descriptor.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoPresetExtrusionDirectionType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' "Office MsoPresetExtrusionDirection" maps to
                ' "office.msopresetextrusiondirection".
                Return "office.msopresetextrusiondirection"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoPresetExtrusionDirection"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = OfficeMsoPresetExtrusionDirectionType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' The enumeration MsoPresetGradientType gains a second "Type" in the class name only.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoPresetGradientTypeType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' The id is "office.msopresetgradienttype", with one "type".
                Return "office.msopresetgradienttype"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoPresetGradientType"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = OfficeMsoPresetGradientTypeType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Exported MsoPresetLightingDirection descriptor.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoPresetLightingDirectionType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Shares the prefix "office.msopresetlighting" with the softness id below, so only
                ' the full string tells them apart.
                Return "office.msopresetlightingdirection"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoPresetLightingDirection"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = OfficeMsoPresetLightingDirectionType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Exported MsoPresetLightingSoftness descriptor.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoPresetLightingSoftnessType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                Return "office.msopresetlightingsoftness"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoPresetLightingSoftness"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            ' For example, Result(2) gives a Result around 2 tagged
            ' "office.msopresetlightingsoftness".
            res.TypeId = OfficeMsoPresetLightingSoftnessType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Exported MsoPresetMaterial descriptor.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoPresetMaterialType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' "Office MsoPresetMaterial" maps to "office.msopresetmaterial".
                Return "office.msopresetmaterial"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoPresetMaterial"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = OfficeMsoPresetMaterialType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Exported MsoPresetTextEffectShape descriptor.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoPresetTextEffectShapeType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' "office.msopresettexteffect", declared in the next class, is a leading substring
                ' of this id, so a prefix comparison would match both ids.
                Return "office.msopresettexteffectshape"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoPresetTextEffectShape"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = OfficeMsoPresetTextEffectShapeType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Exported MsoPresetTextEffect descriptor.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoPresetTextEffectType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                Return "office.msopresettexteffect"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoPresetTextEffect"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            ' Reads its own class's Id, so Results from here get the shorter
            ' "office.msopresettexteffect" and never the "shape" id above.
            res.TypeId = OfficeMsoPresetTextEffectType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Exported MsoPresetTexture descriptor.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoPresetTextureType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' "Office MsoPresetTexture" maps to "office.msopresettexture".
                Return "office.msopresettexture"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoPresetTexture"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = OfficeMsoPresetTextureType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Exported MsoPresetThreeDFormat descriptor.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoPresetThreeDFormatType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' "ThreeD" is spelled out in the label and lower-cased like everything else,
                ' giving "office.msopresetthreedformat".
                Return "office.msopresetthreedformat"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoPresetThreeDFormat"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = OfficeMsoPresetThreeDFormatType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Doubled name: the enumeration MsoReflectionType becomes OfficeMsoReflectionTypeType.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoReflectionTypeType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' The id is "office.msoreflectiontype", with one "type".
                Return "office.msoreflectiontype"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoReflectionType"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = OfficeMsoReflectionTypeType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Exported MsoRelativeNodePosition descriptor.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoRelativeNodePositionType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                Return "office.msorelativenodeposition"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoRelativeNodePosition"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            ' Stamps "office.msorelativenodeposition" on the Result whatever o holds.
            res.TypeId = OfficeMsoRelativeNodePositionType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Exported MsoScaleFrom descriptor.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoScaleFromType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' "Office MsoScaleFrom" maps to "office.msoscalefrom".
                Return "office.msoscalefrom"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoScaleFrom"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = OfficeMsoScaleFromType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Exported MsoScreenSize descriptor.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoScreenSizeType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                Return "office.msoscreensize"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoScreenSize"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            ' For example, Result(0) still yields a Result tagged "office.msoscreensize"; zero
            ' gets no special treatment here.
            res.TypeId = OfficeMsoScreenSizeType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Exported MsoSearchIn descriptor.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoSearchInType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' "Office MsoSearchIn" maps to "office.msosearchin".
                Return "office.msosearchin"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoSearchIn"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = OfficeMsoSearchInType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Doubled name: the enumeration MsoSegmentType becomes OfficeMsoSegmentTypeType.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoSegmentTypeType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' The id keeps a single "type": "office.msosegmenttype".
                Return "office.msosegmenttype"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoSegmentType"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = OfficeMsoSegmentTypeType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Exported MsoShadowStyle descriptor.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoShadowStyleType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Starts with "office.msoshadow" like the next class's id; they diverge only after
                ' that, so comparisons must cover the whole string.
                Return "office.msoshadowstyle"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoShadowStyle"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = OfficeMsoShadowStyleType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Doubled name: the enumeration MsoShadowType becomes OfficeMsoShadowTypeType.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoShadowTypeType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                Return "office.msoshadowtype"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoShadowType"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            ' Reads OfficeMsoShadowTypeType.Id, so these Results get "office.msoshadowtype" rather
            ' than the shadow-style id above.
            res.TypeId = OfficeMsoShadowTypeType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Exported MsoShapeStyleIndex descriptor.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoShapeStyleIndexType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' "Office MsoShapeStyleIndex" maps to "office.msoshapestyleindex".
                Return "office.msoshapestyleindex"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoShapeStyleIndex"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = OfficeMsoShapeStyleIndexType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Doubled name: the enumeration MsoShapeType becomes OfficeMsoShapeTypeType.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoShapeTypeType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' The id is "office.msoshapetype", with one "type", and shares the
                ' "office.msoshape" prefix with the style-index id above.
                Return "office.msoshapetype"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoShapeType"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = OfficeMsoShapeTypeType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Exported MsoSharedWorkspaceTaskPriority descriptor.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoSharedWorkspaceTaskPriorityType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Shares "office.msosharedworkspacetask" with the status id below and differs only
                ' in the last word.
                Return "office.msosharedworkspacetaskpriority"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoSharedWorkspaceTaskPriority"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            res.TypeId = OfficeMsoSharedWorkspaceTaskPriorityType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Exported MsoSharedWorkspaceTaskStatus descriptor, following the same pattern as every class
    ''' above.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class OfficeMsoSharedWorkspaceTaskStatusType
        Inherits AbstractOfficeResultType

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' "Office MsoSharedWorkspaceTaskStatus" maps to
                ' "office.msosharedworkspacetaskstatus".
                Return "office.msosharedworkspacetaskstatus"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Office MsoSharedWorkspaceTaskStatus"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Dim res As New Result(Nothing, o)
            ' For example, Result(1) gives a Result around 1 with TypeId
            ' "office.msosharedworkspacetaskstatus", set after construction.
            res.TypeId = OfficeMsoSharedWorkspaceTaskStatusType.Id
            Return res
        End Function

        Public Overloads Overrides Function IsTypeFor(obj As Object) As Boolean
            ' Forwards to the base IsTypeFor unchanged, as in each class here.
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
End Namespace
