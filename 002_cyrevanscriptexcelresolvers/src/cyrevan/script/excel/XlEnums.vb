Imports cyrevan.script.excel.resolvers
Imports cyrevan.script.common

Namespace Global.cyrevan.script.excel

    ''' <summary>
    ''' Descriptor for XlFormatConditionType values. MEF finds it only through this Export under
    ''' IResultType, so removing the attribute hides the type from the host. MEF builds the instance
    ''' with a parameterless constructor. The class declares no constructor, so the default one is
    ''' used.
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlFormatConditionTypeType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' TypeId returns the Shared Id, so the identifier the host reads from an instance and the
        ''' tag that Result writes are the same string. Change the value only in Id.
        ''' </summary>
        Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property

        ''' <summary>
        ''' Fixed at True for every instance. Every descriptor in this file reports itself as an
        ''' enumeration type.
        ''' </summary>
        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Shared so that the Shared Result factory and other callers can read the identifier
        ''' without an instance. The rule is "excel." plus the enumeration name in lower case:
        ''' XlFormatConditionType gives "excel.xlformatconditiontype".
        ''' </summary>
        Public Shared ReadOnly Property Id As String
            Get
                Return "excel.xlformatconditiontype"
            End Get
        End Property
        ''' <summary>
        ''' The display form keeps the enumeration's own casing, "Excel " plus the name, while Id is
        ''' the lower-case form.
        ''' </summary>
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlFormatConditionType"
            End Get
        End Property

        ''' <summary>
        ''' Shared factory that wraps a raw value as a result of this type. The value is not checked
        ''' here: any object, including Nothing, is tagged the same way.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As common.Result
            ' The first constructor argument is always Nothing here and the wrapped value goes
            ' second. For Result(5) the new object holds 5 and, after the next step, carries
            ' TypeId "excel.xlformatconditiontype".
            Dim r = New common.Result(Nothing, o)
            ' Assigned after construction, so the tag always comes from Id, whatever o is.
            r.TypeId = Id
            ' New builds a separate Result on every call, so two calls with the same o return two
            ' distinct objects that carry the same tag.
            Return r
        End Function

        ''' <summary>
        ''' This override adds no test of its own. Whether an object matches is decided wholly by
        ''' AbstractExcelResultType, not by comparing against Id.
        ''' </summary>
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            ' obj goes to the base unchanged. Nothing, an unrelated object or a Result tagged by
            ' another class in this file all get exactly the answer AbstractExcelResultType gives.
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlFormatFilterTypes. The enumeration name already ends in "Types", so the id
    ''' is "excel.xlformatfiltertypes", with the plural kept.
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlFormatFilterTypesType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' Forwards to the Shared Id, so the instance stores no field and reports
        ''' "excel.xlformatfiltertypes" from the same literal the factory uses.
        ''' </summary>
        Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                ' A constant that reads no instance state, so every instance MEF creates answers
                ' the same.
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Id As String
            Get
                ' Lower-casing Name, "Excel XlFormatFilterTypes", and putting a dot for the space
                ' gives exactly this string. Keep the two in step when editing either.
                Return "excel.xlformatfiltertypes"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlFormatFilterTypes"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            ' The value is wrapped as given, with no check that it is a member of the enumeration.
            ' Result(Nothing) still builds and tags an object.
            Dim r = New common.Result(Nothing, o)
            ' Setting the tag after construction means the Result constructor never sees this id.
            ' Whatever TypeId the constructor sets is replaced here.
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlFormControl. The class name adds "Type", but the id does not:
    ''' "excel.xlformcontrol".
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlFormControlType
        Inherits AbstractExcelResultType

        ''' <summary>
        ''' Reading Id on each call, rather than caching it, leaves one source for the identifier.
        ''' Instance and factory cannot drift apart.
        ''' </summary>
        Overrides ReadOnly Property TypeId As String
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
                ' "Excel XlFormControl" lower-cased, with the space turned into a dot, yields this
                ' id. The class name's trailing "Type" appears in neither string.
                Return "excel.xlformcontrol"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlFormControl"
            End Get
        End Property

        ''' <summary>
        ''' For Result(Nothing) the object is still created and tagged "excel.xlformcontrol". Its
        ''' value slot simply holds Nothing.
        ''' </summary>
        Public Shared Function Result(ByVal o As Object) As common.Result
            Dim r = New common.Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function

        ''' <summary>
        ''' The override adds nothing to the base test. Deleting it would leave the result of
        ''' IsTypeFor unchanged.
        ''' </summary>
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlFormulaLabel, id "excel.xlformulalabel". Discovery, Result and IsTypeFor
    ''' behave as in the first class of the file.
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlFormulaLabelType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' Returns the Shared Id, so an instance and the Shared factory give the same
                ' "excel.xlformulalabel".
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
                ' Derived from Name "Excel XlFormulaLabel" by lower-casing it and replacing the
                ' space with a dot.
                Return "excel.xlformulalabel"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlFormulaLabel"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            ' The same two-argument construction as every factory in this file: Nothing first, the
            ' caller's value second.
            Dim r = New common.Result(Nothing, o)
            ' Result(2) ends up tagged "excel.xlformulalabel" here, whatever TypeId the
            ' constructor left on it.
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlGenerateTableRefs, id "excel.xlgeneratetablerefs".
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlGenerateTableRefsType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' Forwards to Id, so TypeId needs no backing field and cannot disagree with the
                ' tag the factory writes.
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
                ' Name "Excel XlGenerateTableRefs" lower-cased, with a dot for the space, gives
                ' this id. The plural "Refs" is kept.
                Return "excel.xlgeneratetablerefs"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlGenerateTableRefs"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            ' Wraps o without looking at its runtime type. An integer, a string or Nothing are all
            ' accepted and wrapped alike.
            Dim r = New common.Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            ' The answer comes wholly from AbstractExcelResultType. Nothing in this class compares
            ' obj with "excel.xlgeneratetablerefs".
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlGradientFillType. The class name ends in "TypeType" because the enumeration
    ''' name already ends in "Type". Only that inner "Type" reaches the id
    ''' "excel.xlgradientfilltype".
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlGradientFillTypeType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' Returns the Shared Id, so the value read from an instance and the tag set by
                ' Result stay identical.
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
                ' Of the class name's two trailing "Type" words, only the first, part of the
                ' enumeration name, is lower-cased into this id.
                Return "excel.xlgradientfilltype"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlGradientFillType"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            ' Each call builds a new Result. For Result(1) the object holds 1 and, after the next
            ' line, TypeId "excel.xlgradientfilltype".
            Dim r = New common.Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            ' Delegation only. Whether a value belongs to this descriptor is settled by the base
            ' class alone.
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlHAlign. Lower-casing turns "HAlign" into "excel.xlhalign", so Name is the
    ''' only place the original casing survives.
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlHAlignType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' TypeId and Id give the same string. An edit to the literal in Id reaches both at
                ' once.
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
                ' The lower-cased id runs "H" and "Align" together as "xlhalign". Name keeps
                ' "XlHAlign" with its capitals.
                Return "excel.xlhalign"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlHAlign"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            ' The wrapped value is stored as passed. Result(3) carries 3, not a member name, and
            ' gets the tag "excel.xlhalign" next.
            Dim r = New common.Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            ' No override logic, so the base decides for every input, Nothing included.
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlHebrewModes, id "excel.xlhebrewmodes", with the plural kept from the
    ''' enumeration name.
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlHebrewModesType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' Forwarding keeps the identifier in one place, the Shared Id below.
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
                ' Name "Excel XlHebrewModes" gives this id once lower-cased with a dot for the
                ' space. Dropping the final "s" would produce a different id.
                Return "excel.xlhebrewmodes"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlHebrewModes"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            ' The factory checks nothing before constructing. Any value, including Nothing, is
            ' wrapped and tagged the same way.
            Dim r = New common.Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            ' The answer for any obj is exactly the base class's. This class contributes no extra
            ' condition.
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlHighlightChangesTime, id "excel.xlhighlightchangestime".
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlHighlightChangesTimeType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' Returns the Shared Id, so instance and factory share
                ' "excel.xlhighlightchangestime".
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
                ' Name "Excel XlHighlightChangesTime", lower-cased, with a dot for the space,
                ' becomes this string. All four words are run together with no separator.
                Return "excel.xlhighlightchangestime"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlHighlightChangesTime"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            ' Built with Nothing as the first argument. The caller's value is the second and only
            ' other input.
            Dim r = New common.Result(Nothing, o)
            ' The id is applied after construction, so the tag is "excel.xlhighlightchangestime"
            ' even when o is Nothing.
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlHtmlType. As with the other "TypeType" classes, the id carries a single
    ''' "type": "excel.xlhtmltype".
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlHtmlTypeType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' Forwards to Id, so this instance reports "excel.xlhtmltype" without a field of
                ' its own.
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
                ' Lower-casing "XlHtmlType" gives "xlhtmltype". The class name's extra "Type" is
                ' dropped.
                Return "excel.xlhtmltype"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlHtmlType"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            ' A new Result on every call. Result(0) holds 0 and is tagged "excel.xlhtmltype" by
            ' the next line.
            Dim r = New common.Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlIconSet, id "excel.xliconset".
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlIconSetType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' The instance identifier is the Shared literal, so renaming it in Id renames it
                ' everywhere this class reports it.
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
                ' Name "Excel XlIconSet" maps to this id by lower-casing it and turning the space
                ' into a dot.
                Return "excel.xliconset"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlIconSet"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            ' No check against the enumeration's members. Any object is wrapped, and the tag alone
            ' marks the result as this type.
            Dim r = New common.Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            ' The base class alone decides. This override passes obj through unchanged.
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlIMEMode. The acronym survives only in Name, "Excel XlIMEMode". The id is
    ''' "excel.xlimemode".
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlIMEModeType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' Returns the Shared Id, keeping instance and factory on "excel.xlimemode".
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
                ' "XlIMEMode" lower-cased merges the acronym and the following word into
                ' "xlimemode". The id carries no boundary between "IME" and "Mode".
                Return "excel.xlimemode"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlIMEMode"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            ' Nothing is passed as the first argument, as in every factory here. Only o comes from
            ' the caller.
            Dim r = New common.Result(Nothing, o)
            ' Result(1) leaves this line tagged "excel.xlimemode", whatever the constructor set
            ' before.
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlImportDataAs, id "excel.xlimportdataas".
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlImportDataAsType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' Forwards to Id, so the identifier exists as one literal only.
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
                ' Name "Excel XlImportDataAs", lower-cased with a dot for the space, gives this
                ' id. The trailing preposition "As" stays in it.
                Return "excel.xlimportdataas"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlImportDataAs"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            ' Each call makes a separate Result. Wrapping the same value twice gives two objects
            ' with equal tags.
            Dim r = New common.Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            ' Matching is inherited unchanged. "excel.xlimportdataas" is not consulted here.
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlInsertFormatOrigin, id "excel.xlinsertformatorigin".
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlInsertFormatOriginType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' Returns the Shared Id, so TypeId and the factory tag cannot differ.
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
                ' Derived from "Excel XlInsertFormatOrigin" by lower-casing it and replacing the
                ' space with a dot.
                Return "excel.xlinsertformatorigin"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlInsertFormatOrigin"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            ' o is wrapped as is, whether it is an enumeration member, a plain integer or Nothing.
            Dim r = New common.Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            ' The same answer as AbstractExcelResultType for any obj. No extra test is added here.
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlInsertShiftDirection, id "excel.xlinsertshiftdirection".
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlInsertShiftDirectionType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' Forwards to Id, so the instance needs no state to report its identifier.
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
                ' "excel.xlinsertshiftdirection" starts with the same "excel.xlinsert" as the
                ' previous class's id and diverges after it. The two strings stay distinct.
                Return "excel.xlinsertshiftdirection"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlInsertShiftDirection"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            Dim r = New common.Result(Nothing, o)
            ' Set after construction, so Result(2) is tagged "excel.xlinsertshiftdirection"
            ' regardless of what the constructor did.
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            ' Delegates entirely to the base class.
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlLayoutFormType, id "excel.xllayoutformtype". The trailing "Type" of the
    ''' class name is not part of the id.
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlLayoutFormTypeType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' Returns the Shared Id, shared by instance and factory.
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
                ' Name "Excel XlLayoutFormType", lower-cased with a dot for the space, gives this
                ' id.
                Return "excel.xllayoutformtype"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlLayoutFormType"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            ' The factory builds the object the same way as its neighbours: Nothing first, the
            ' caller's value second.
            Dim r = New common.Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            ' The base class decides whether obj matches. This class adds no rule.
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlLayoutRowType, id "excel.xllayoutrowtype". It differs from the previous
    ''' descriptor only in "row" versus "form".
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlLayoutRowTypeType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' Forwards to Id, so the instance reports "excel.xllayoutrowtype" from the single
                ' literal.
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
                ' Derived from Name "Excel XlLayoutRowType" by lower-casing it and putting a dot
                ' for the space.
                Return "excel.xllayoutrowtype"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlLayoutRowType"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            ' For Result(Nothing) an object is still returned, tagged "excel.xllayoutrowtype" on
            ' the next line.
            Dim r = New common.Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlLegendPosition, id "excel.xllegendposition".
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlLegendPositionType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' Returns the Shared Id, so there is no second copy of the identifier to keep in
                ' step.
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
                ' Lower-casing "Excel XlLegendPosition" and turning the space into a dot gives
                ' this string.
                Return "excel.xllegendposition"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlLegendPosition"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            ' The value is not checked. Any object becomes the payload of a new Result.
            Dim r = New common.Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            ' The answer is entirely inherited. obj is handed on without inspection.
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlLineStyle, id "excel.xllinestyle".
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlLineStyleType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' Forwards to Id, so TypeId cannot drift from the factory's tag.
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
                ' "Excel XlLineStyle" lower-cased, with a dot for the space, yields this id.
                Return "excel.xllinestyle"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlLineStyle"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            ' Wraps o with Nothing as the first constructor argument, like every factory in this
            ' file.
            Dim r = New common.Result(Nothing, o)
            ' Result(1) leaves this line tagged "excel.xllinestyle".
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlLinkInfo. Its id "excel.xllinkinfo" is a prefix of the next class's id
    ''' "excel.xllinkinfotype", so the two are separate types that must not be merged.
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlLinkInfoType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' Returns the Shared Id, so instance and factory both give "excel.xllinkinfo".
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
                ' Lower-casing Name "Excel XlLinkInfo" and putting a dot for the space gives this
                ' id.
                Return "excel.xllinkinfo"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlLinkInfo"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            ' A new object on each call. The caller's value is stored without a check.
            Dim r = New common.Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            ' Delegates to the base. No comparison with "excel.xllinkinfo" happens here.
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlLinkInfoType, not XlLinkInfo. The extra "Type" in the class name is what
    ''' tells it apart from the class above, and its id is "excel.xllinkinfotype".
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlLinkInfoTypeType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' Forwards to Id, which carries the extra "type" that separates it from
                ' "excel.xllinkinfo".
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Differs from ExcelXlLinkInfoType.Id only by the "type" suffix. Keep both strings
        ''' distinct when editing either.
        ''' </summary>
        Public Shared ReadOnly Property Id As String
            Get
                Return "excel.xllinkinfotype"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlLinkInfoType"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            ' Built exactly as in ExcelXlLinkInfoType.Result. Only the id applied next differs
            ' between the two factories.
            Dim r = New common.Result(Nothing, o)
            ' The tag set here is "excel.xllinkinfotype". A result from the previous class's
            ' factory gets "excel.xllinkinfo" instead.
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            ' The base alone decides matching. Neither LinkInfo descriptor adds a test that tells
            ' the other's values apart.
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlLinkStatus, id "excel.xllinkstatus".
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlLinkStatusType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' Returns the Shared Id, so instance and factory share "excel.xllinkstatus".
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
                ' "Excel XlLinkStatus" lower-cased, with a dot for the space, gives this id. It
                ' shares the "excel.xllink" prefix with four other ids in this file.
                Return "excel.xllinkstatus"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlLinkStatus"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            ' Accepts any object, Nothing included, and wraps it unchanged.
            Dim r = New common.Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            ' Inherited matching, unchanged for every input.
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlLink. Its id "excel.xllink" is the shortest in the file and a prefix of
    ''' "excel.xllinkinfo", "excel.xllinkinfotype", "excel.xllinkstatus" and "excel.xllinktype".
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlLinkType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' Forwards to Id, so this instance reports "excel.xllink".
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
                ' Name "Excel XlLink" lower-cased, with a dot for the space, gives this id.
                Return "excel.xllink"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlLink"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            ' Same construction as every factory here: Nothing first, the caller's value second.
            Dim r = New common.Result(Nothing, o)
            ' Result(1) is tagged "excel.xllink" here, not "excel.xllinktype". Which of the two
            ' Result methods is called decides the tag.
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            ' The base decides for every obj. This class adds nothing that separates its values
            ' from ExcelXlLinkTypeType's.
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlLinkType, distinct from ExcelXlLinkType above, which describes XlLink. Here
    ''' the enumeration name itself ends in "Type".
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlLinkTypeType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' Returns the Shared Id, "excel.xllinktype", for every instance.
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Only the "type" suffix separates this from ExcelXlLinkType.Id ("excel.xllink").
        ''' </summary>
        Public Shared ReadOnly Property Id As String
            Get
                Return "excel.xllinktype"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlLinkType"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            ' Wraps o as given. The tag applied next is what separates these results from
            ' ExcelXlLinkType's.
            Dim r = New common.Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            ' Delegation only. The answer for any obj is the base class's.
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class

    ''' <summary>
    ''' Descriptor for XlListConflict, id "excel.xllistconflict".
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlListConflictType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' Forwards to Id, so the identifier lives in one place.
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
                ' Lower-casing "Excel XlListConflict" and putting a dot for the space gives this
                ' string.
                Return "excel.xllistconflict"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlListConflict"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            ' Each call constructs a new Result and stores o unchecked.
            Dim r = New common.Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            ' Inherited decision. No test against "excel.xllistconflict" is made here.
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlListDataType, id "excel.xllistdatatype". The class name doubles "Type"
    ''' because the enumeration name ends in it.
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlListDataTypeType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' Returns the Shared Id, so instance and factory both report
                ' "excel.xllistdatatype".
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
                ' Only the enumeration's own "Type" appears in this id. The class name's second
                ' "Type" does not.
                Return "excel.xllistdatatype"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlListDataType"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            ' Result(4) holds 4 and, after the next line, the tag "excel.xllistdatatype".
            Dim r = New common.Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            ' The base class alone decides whether obj matches.
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlListObjectSourceType, id "excel.xllistobjectsourcetype". This is the
    ''' longest identifier in the file.
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlListObjectSourceTypeType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' Forwards to Id, so the long identifier is written only once.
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
                ' "Excel XlListObjectSourceType" lower-cased, with a dot for the space, gives this
                ' id. Any change must keep the two strings in step.
                Return "excel.xllistobjectsourcetype"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlListObjectSourceType"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            ' The factory does not check o, so a value outside the enumeration is wrapped and
            ' tagged the same way.
            Dim r = New common.Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            ' Inherited matching, with no extra condition.
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlLocationInTable, id "excel.xllocationintable".
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlLocationInTableType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' Returns the Shared Id, so instance and factory share one literal.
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
                ' Name "Excel XlLocationInTable", lower-cased with a dot for the space, gives this
                ' id.
                Return "excel.xllocationintable"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlLocationInTable"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            ' A new Result per call, with Nothing as the first argument and o as the second.
            Dim r = New common.Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            ' Passes obj through to the base, which alone decides.
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlLookAt. Its id "excel.xllookat" differs from the next class's id
    ''' "excel.xllookfor" only after "look".
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlLookAtType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' Forwards to Id, so this instance reports "excel.xllookat".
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
                ' Derived from "Excel XlLookAt" by lower-casing it and turning the space into a
                ' dot.
                Return "excel.xllookat"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlLookAt"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            ' Wraps o without a check. Result(Nothing) still returns a tagged object.
            Dim r = New common.Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            ' The base decides, so this class adds nothing that tells its values from
            ' ExcelXlLookForType's.
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlLookFor, id "excel.xllookfor".
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlLookForType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' Returns the Shared Id, "excel.xllookfor", for every instance.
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
                ' Name "Excel XlLookFor" lower-cased, with a dot for the space, gives this id.
                Return "excel.xllookfor"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlLookFor"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            Dim r = New common.Result(Nothing, o)
            ' Set after construction, so Result(1) ends tagged "excel.xllookfor" whatever the
            ' constructor assigned.
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            ' Inherited matching. No comparison with the id is made here.
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlMailSystem, id "excel.xlmailsystem".
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlMailSystemType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' Forwards to Id, so TypeId and the factory tag stay the same string.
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
                ' "Excel XlMailSystem" lower-cased, with a dot for the space, yields this id.
                Return "excel.xlmailsystem"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlMailSystem"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            ' Each call builds a separate Result around o, which is not checked.
            Dim r = New common.Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            ' The base class alone decides for any obj.
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlMarkerStyle, id "excel.xlmarkerstyle".
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlMarkerStyleType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' Returns the Shared Id, so there is one literal to edit.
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
                ' Lower-casing Name "Excel XlMarkerStyle" and putting a dot for the space gives
                ' this string.
                Return "excel.xlmarkerstyle"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlMarkerStyle"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            ' Wraps o with Nothing as the first argument, matching every factory in this file.
            Dim r = New common.Result(Nothing, o)
            ' Result(2) leaves this line tagged "excel.xlmarkerstyle".
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            ' Delegates entirely to AbstractExcelResultType.
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlMeasurementUnits, id "excel.xlmeasurementunits", with the plural kept.
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlMeasurementUnitsType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' Forwards to Id, so the instance reports "excel.xlmeasurementunits" without a
                ' field.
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
                ' Name "Excel XlMeasurementUnits", lower-cased with a dot for the space, gives
                ' this id.
                Return "excel.xlmeasurementunits"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlMeasurementUnits"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            ' No check on o. Any value, Nothing included, is wrapped into a new Result.
            Dim r = New common.Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            ' The answer for every obj is the base class's. The override adds no rule.
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class

    ''' <summary>
    ''' Descriptor for XlMouseButton, id "excel.xlmousebutton". Like every class here, it is found
    ''' by MEF only through this Export and is built with the default parameterless constructor.
    ''' </summary>
    <Global.System.ComponentModel.Composition.Export(GetType(IResultType))>
    Public Class ExcelXlMouseButtonType
        Inherits AbstractExcelResultType

        Overrides ReadOnly Property TypeId As String
            Get
                ' Returns the Shared Id, keeping instance and factory on "excel.xlmousebutton".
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
                ' "Excel XlMouseButton" lower-cased, with a dot for the space, gives this id.
                Return "excel.xlmousebutton"
            End Get
        End Property
        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlMouseButton"
            End Get
        End Property

        Public Shared Function Result(ByVal o As Object) As common.Result
            ' A new Result on every call. Result(1) holds 1 and is tagged "excel.xlmousebutton" by
            ' the next line.
            Dim r = New common.Result(Nothing, o)
            ' Applied after construction, so the tag comes from Id even when o is Nothing.
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
            ' The base class decides matching here, as in every descriptor in this file.
            Return MyBase.IsTypeFor(obj)
        End Function

    End Class


End Namespace
