' Exposes Excel enumeration names to the script engine as element resolvers, each exported through
' MEF under the IElementResolver contract so a composition container can discover it. Two shapes
' repeat. A type resolver takes an ExcelType subject and yields an untyped Result whose TypeId
' names an enumeration type. A constant resolver takes that enumeration type as its subject and
' yields a fixed IntegerType value. Chained, a lookup travels from ExcelType to an enumeration
' type and then to an integer, and the dotted Id strings follow the same path. Every resolver
' registers exactly one "noparam" action in InitializeMetadata, and that action accepts only
' accessors with no parameters.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

'***********xlWeekday***********
<Export(GetType(IElementResolver))>
Public Class xlWeekdayResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Nested action that does all the work for xlWeekday. The outer class only describes it and
    ''' registers it.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The two type ids passed to the base constructor repeat SubjectTypeIds and
            ' ResultTypeIds of the outer class. If either one changes, change it in both places so
            ' the action and its resolver describe the same subject and result.
            MyBase.New("noparam", attributes, ExcelXlDataSeriesDateType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Looks only at the accessor's parameter count and ignores resolver, scope and context. A
        ''' bare reference is accepted, while a call with any argument, even one, makes this return
        ''' False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Produces the result without reading scope or context, so repeated calls give equal
        ''' values.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' IntegerType.Result wraps the literal 2 as an integer-typed Result. xlGrowthResolver
            ' returns the same number under a different enumeration type, so the number alone does
            ' not identify the constant.
            Dim res As Result = IntegerType.Result(2)
            accessor.result = res
            ' The accessor is both input and output: result holds the value and resolved marks the
            ' lookup as done.
            accessor.resolved = True
            ' Returns the same object just stored in accessor.result, so callers may read it from
            ' either place.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Registers the single action in the inherited _actions list. Passing
    ''' ResolverActionAttributes.Constant marks it as a constant, unlike the type resolvers below,
    ''' which pass None.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Name keeps the mixed-case spelling, while Id carries it lowercased as its last
            ' segment, e.g. "xlWeekday" becomes "xlweekday".
            Return "xlWeekday"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlDataSeriesDateType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read without an instance. TypeId returns this same string, which
    ''' keeps the static and instance views identical.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xldataseriesdate.xlweekday"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Every constant resolver here returns "constant", whereas each type resolver returns its own
    ''' lowercased name. The image key therefore tells the two shapes apart.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

End Class

''' <summary>
''' Constant resolver sharing xlWeekday's subject type. It differs from xlWeekdayResolver only in
''' its name, its id and the integer it returns. Adding a sibling constant means copying such a
''' class and changing those three things.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlYearResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlDataSeriesDateType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Zero parameters is the only accepted form. Writing the name with an argument list
            ' that holds arguments makes CanHandle return False, and this action then does not
            ' apply.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns 4. xlAutoFillResolver also returns 4, but under ExcelXlDataSeriesTypeType,
            ' so a script has to select the constant through the right enumeration type.
            Dim res As Result = IntegerType.Result(4)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' The Constant attribute matches what Execute does: the value never depends on scope,
        ' context or parameters.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlYear"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlDataSeriesDateType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Follows the pattern of subject prefix plus lowercased Name: "excel.xldataseriesdate"
            ' + "." + "xlyear" gives this string.
            Return "excel.xldataseriesdate.xlyear"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

End Class

'***********ExcelXlDataSeriesTypeType
<Export(GetType(IElementResolver))>
Public Class xlAutoFillResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Action for xlAutoFill. Its subject is ExcelXlDataSeriesTypeType, the type that
    ''' XlDataSeriesTypeResolver below yields from ExcelType, so this constant is reached in two
    ''' steps.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlDataSeriesTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The literal 4 is the only value-bearing line in this class. Everything else is the
            ' same boilerplate that the other constant resolvers use.
            Dim res As Result = IntegerType.Result(4)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlAutoFill"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlDataSeriesTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Prefix "excel.xldataseriestype" equals XlDataSeriesTypeResolver.Id, followed by the
            ' lowercased Name "xlautofill".
            Return "excel.xldataseriestype.xlautofill"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

End Class

''' <summary>
''' Constant resolver for xlChronological, one of four members, shown here, under
''' ExcelXlDataSeriesTypeType.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlChronologicalResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result ids match the outer properties, as in every constant resolver
            ' here. A mismatch would make the action advertise a different type pair from its
            ' resolver.
            MyBase.New("noparam", attributes, ExcelXlDataSeriesTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns 3. xlInterpolatedResolver, under ExcelXlDisplayBlanksAsType, returns the
            ' same number.
            Dim res As Result = IntegerType.Result(3)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Constant attribute, as in the other members of this group. Only the four type resolvers
        ' pass None.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlChronological"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlDataSeriesTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercasing "xlChronological" gives the final segment "xlchronological".
            Return "excel.xldataseriestype.xlchronological"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

End Class

''' <summary>
''' Constant resolver whose Name repeats the enumeration stem, "xlDataSeriesLinear". Its Id
''' therefore contains "xldataseries" twice.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDataSeriesLinearResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlDataSeriesTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' A negative literal is passed straight through IntegerType.Result. The members of
            ' this group are not contiguous: xlAutoFill 4, xlChronological 3, xlDataSeriesLinear
            ' -4132 and xlGrowth 2.
            Dim res As Result = IntegerType.Result(-4132)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDataSeriesLinear"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlDataSeriesTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The parent id "excel.xldataseriestype" plus "." plus "xldataserieslinear" gives this
            ' value. Keep the prefix in step with XlDataSeriesTypeResolver.Id if that one changes.
            Return "excel.xldataseriestype.xldataserieslinear"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

End Class

''' <summary>
''' Type resolver for the data-series-type enumeration. Its subject is ExcelType and its result is
''' the enumeration type itself, which the four constants above then use as their subject.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlDataSeriesTypeResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result are reversed compared with the constants: the ExcelType id comes
            ' first and the enumeration type id second.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlDataSeriesTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Builds an empty Result and sets only TypeId, so what travels on is a type marker rather
        ''' than a number. Member constants such as xlGrowth resolve against that type.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res As New Result()
            ' Without this assignment the Result would carry no type, and the result would not
            ' link to ExcelXlDataSeriesTypeType.
            res.TypeId = ExcelXlDataSeriesTypeType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' ResolverActionAttributes.None rather than Constant, because the result is a type, not a
        ' fixed integer value.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlDataSeriesType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlDataSeriesTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Serves as the prefix of its four members' ids, e.g.
            ' "excel.xldataseriestype.xlgrowth".
            Return "excel.xldataseriestype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Image key is the lowercased Name instead of "constant", which is the marker of a
            ' type resolver in this group.
            Return "xldataseriestype"
        End Get
    End Property

End Class

''' <summary>
''' Constant resolver for xlGrowth, the last member shown under ExcelXlDataSeriesTypeType.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlGrowthResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlDataSeriesTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns 2, the same number as xlWeekdayResolver, though the two have different
            ' subject types and ids.
            Dim res As Result = IntegerType.Result(2)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlGrowth"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlDataSeriesTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased "xlGrowth" appended to the data-series-type prefix.
            Return "excel.xldataseriestype.xlgrowth"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

End Class

'***********XlDeleteShiftDirectionType***********
<Export(GetType(IElementResolver))>
Public Class XlDeleteShiftDirectionResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Type resolver for the delete-shift-direction enumeration. It has the same shape as
    ''' XlDataSeriesTypeResolver: an ExcelType subject and an enumeration-typed, value-less result.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' ExcelType is the subject, and the result id here is the subject id of xlShiftToLeft
            ' and xlShiftUp below.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlDeleteShiftDirectionType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' A fresh Result is created on each call and only its TypeId is filled. No integer
            ' value is attached.
            Dim res As New Result()
            res.TypeId = ExcelXlDeleteShiftDirectionType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' None, as for every type resolver in this group.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlDeleteShiftDirection"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlDeleteShiftDirectionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Prefix of the two shift constants' ids, "excel.xldeleteshiftdirection.xlshifttoleft"
            ' and "excel.xldeleteshiftdirection.xlshiftup".
            Return "excel.xldeleteshiftdirection"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Lowercased Name, following the type-resolver convention.
            Return "xldeleteshiftdirection"
        End Get
    End Property

End Class

''' <summary>
''' Constant resolver for xlShiftToLeft under the delete-shift-direction type.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlShiftToLeftResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlDeleteShiftDirectionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns -4159. xlToLeftResolver returns the same value under ExcelXlDirectionType,
            ' so changing one does not change the other.
            Dim res As Result = IntegerType.Result(-4159)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Constant attribute. The value depends on nothing but this literal.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlShiftToLeft"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlDeleteShiftDirectionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Id made of "excel.xldeleteshiftdirection" plus "." plus the lowercased Name
            ' "xlshifttoleft".
            Return "excel.xldeleteshiftdirection.xlshifttoleft"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

End Class

''' <summary>
''' Constant resolver for xlShiftUp, the second member of the delete-shift-direction group.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlShiftUpResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlDeleteShiftDirectionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any non-empty parameter list makes this False, so xlShiftUp cannot be invoked with
            ' arguments.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns -4162, the same number as xlUpResolver under ExcelXlDirectionType.
            Dim res As Result = IntegerType.Result(-4162)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlShiftUp"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlDeleteShiftDirectionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased "xlShiftUp" on the delete-shift-direction prefix.
            Return "excel.xldeleteshiftdirection.xlshiftup"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

End Class

'***********XlDirectionType***********
<Export(GetType(IElementResolver))>
Public Class XlDirectionResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Type resolver for the direction enumeration, the parent of xlDown, xlToLeft, xlToRight and
    ''' xlUp.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' ExcelType subject and ExcelXlDirectionType result, both repeated in SubjectTypeIds
            ' and ResultTypeIds below.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlDirectionType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res As New Result()
            ' Only the type id is set, so the four direction constants resolve against this typed
            ' but value-less Result.
            res.TypeId = ExcelXlDirectionType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' None, not Constant, as with the other type resolvers.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlDirection"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlDirectionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Prefix of the four direction constants, e.g. "excel.xldirection.xldown".
            Return "excel.xldirection"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Lowercased Name, the marker of a type resolver.
            Return "xldirection"
        End Get
    End Property

End Class


''' <summary>
''' Constant resolver for xlDown under ExcelXlDirectionType.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDownResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is the direction type, so this action belongs to the chain ExcelType,
            ' then XlDirection, then xlDown.
            MyBase.New("noparam", attributes, ExcelXlDirectionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns -4121. Of the four direction values here, it is the only one not shared with
            ' another resolver in this group.
            Dim res As Result = IntegerType.Result(-4121)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDown"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlDirectionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Parent id "excel.xldirection" plus "." plus the lowercased "xlDown".
            Return "excel.xldirection.xldown"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

End Class

''' <summary>
''' Constant resolver for xlToLeft. It returns the same integer as xlShiftToLeftResolver but has its
''' own subject type and id.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlToLeftResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlDirectionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns -4159. This is the value also produced by xlShiftToLeftResolver under
            ' ExcelXlDeleteShiftDirectionType.
            Dim res As Result = IntegerType.Result(-4159)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        ' Registered as a constant; the list then holds this single action.
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlToLeft"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlDirectionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased "xlToLeft" on the direction prefix.
            Return "excel.xldirection.xltoleft"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

End Class

''' <summary>
''' Constant resolver for xlToRight under the direction type.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlToRightResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlDirectionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Parameter count is the only test. The resolver, scope and context arguments play no
            ' part.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns -4161. The direction values shown here are -4121, -4159, -4161 and -4162.
            Dim res As Result = IntegerType.Result(-4161)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlToRight"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlDirectionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Id: "excel.xldirection" plus "." plus "xltoright".
            Return "excel.xldirection.xltoright"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

End Class

''' <summary>
''' Constant resolver for xlUp, the last member of the direction group.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlUpResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlDirectionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns -4162, the same number that xlShiftUpResolver returns under the
            ' delete-shift-direction type.
            Dim res As Result = IntegerType.Result(-4162)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlUp"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlDirectionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased "xlUp" on the direction prefix.
            Return "excel.xldirection.xlup"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

End Class

'***********XlDisplayBlanksAsType***********
<Export(GetType(IElementResolver))>
Public Class XlDisplayBlanksAsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Type resolver for the display-blanks-as enumeration. It follows the same
    ''' ExcelType-to-enumeration-type pattern as the other three type resolvers.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' ExcelType is the subject. The result id is the subject id of xlInterpolatedResolver
            ' below.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlDisplayBlanksAsType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res As New Result()
            ' Only TypeId is assigned. The result marks the enumeration type and holds no integer.
            res.TypeId = ExcelXlDisplayBlanksAsType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' None, matching the other type resolvers, since nothing constant is produced.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlDisplayBlanksAs"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlDisplayBlanksAsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Prefix of the member id "excel.xldisplayblanksas.xlinterpolated".
            Return "excel.xldisplayblanksas"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Lowercased Name, as for every type resolver here.
            Return "xldisplayblanksas"
        End Get
    End Property

End Class

''' <summary>
''' Constant resolver for xlInterpolated under ExcelXlDisplayBlanksAsType.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlInterpolatedResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject is the display-blanks-as type and result is IntegerType, both matching the
            ' outer properties.
            MyBase.New("noparam", attributes, ExcelXlDisplayBlanksAsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns 3, the same number as xlChronologicalResolver under the data-series-type
            ' enumeration.
            Dim res As Result = IntegerType.Result(3)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        ' Constant attribute, as for every integer-returning resolver in this group.
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlInterpolated"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlDisplayBlanksAsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Parent id "excel.xldisplayblanksas" plus "." plus the lowercased "xlinterpolated".
            Return "excel.xldisplayblanksas.xlinterpolated"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' "constant" image key, shared by all integer-returning resolvers here.
            Return "constant"
        End Get
    End Property

End Class
