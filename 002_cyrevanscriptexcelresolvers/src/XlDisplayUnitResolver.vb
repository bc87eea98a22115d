Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Group entry for display units. Its subject is the spreadsheet type, and its result type is
''' ExcelXlDisplayUnitType, which every unit constant in this file takes as its subject. The
''' constants are therefore reached through this entry.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlDisplayUnitResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' InitializeMetadata registers the only action this entry owns. It is flagged Property_V_G and
    ''' its CanHandle accepts parameterless access only, so an access that carries arguments matches
    ''' no action on this resolver.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Flagged Property_V_G rather than Constant, because the action yields the group
        ' itself rather than an integer.
        Dim action = New action_noparam(ResolverActionAttributes.Property_V_G)
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' This is the name matched in scripts. It differs only in case from the last segment of Id, so
    ''' a rename means editing both "XlDisplayUnit" and "excel.xldisplayunit" by hand.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlDisplayUnit"
        End Get
    End Property

    ''' <summary>
    ''' The returned id is the same one the action passes as its result type, and the same one each
    ''' member constant returns from SubjectTypeIds. Those three places must agree for a member name
    ''' to follow this entry.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Only the member constants produce IntegerType results; this entry's result is
            ' the group type.
            Return ExcelXlDisplayUnitType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is the spreadsheet type, so this group name is matched only on an ExcelType
    ''' value. The action constructor below passes the same ExcelType.Id as its subject.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    ''' <summary>
    ''' Id is shared, so it can be read without an instance. The nine member classes spell
    ''' "excel.xldisplayunit." out literally in their own Id strings rather than building it from
    ''' this property, so changing this value means editing nine literals too.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xldisplayunit"
        End Get
    End Property

    ''' <summary>
    ''' TypeId forwards to the shared Id, so the instance identity and the static identity cannot
    ''' drift apart.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' A group-specific image key, whereas every member uses "constant".
            Return "xldisplayunit"
        End Get
    End Property

    ''' <summary>
    ''' Each resolver class in this group declares a nested class with this same name. That compiles
    ''' because each one lives inside a different outer class.
    ''' </summary>
    Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' The arguments are the action name, the flags chosen in InitializeMetadata, the subject
        ''' type id and the result type id. The last two mirror the outer SubjectTypeIds and
        ''' ResultTypeIds, and if either changed alone the action and its resolver would disagree
        ''' about types.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlDisplayUnitType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Parameterless access only, because the group is read like a property with no
            ' arguments.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        ''' <summary>
        ''' Execute ignores resolver, scope and context. Its outcome depends only on the fixed group
        ''' id, so every call builds an equivalent Result.
        ''' </summary>
        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            Dim result As Result
            ' A bare Result whose only content is the group type id. No value is set.
            result = New Result()
            ' The type id is the only thing the Result carries. It marks the value as the
            ' display-unit group, whose id each member lists as its subject.
            result.TypeId = ExcelXlDisplayUnitType.Id

            accessor.result = result
            ' The result and the resolved flag are set together, as in every action here. The
            ' returned object is the same one stored on the accessor.
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
''' <summary>
''' Unit constant for hundred millions. The unit classes in this file are ordered by name, not
''' by value.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlHundredMillionsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The action is flagged Constant rather than Property_V_G, as on the group entry, because
    ''' Execute here yields a plain integer. This single action is the only route to that value.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' This is the script-visible name. Lower-casing it gives the last segment of Id:
    ''' "xlHundredMillions" becomes "xlhundredmillions".
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlHundredMillions"
        End Get
    End Property


    ''' <summary>
    ''' The result type is integer. It agrees with the IntegerType.Id the action passes and with the
    ''' IntegerType.Result built in Execute.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is the group type returned by XlDisplayUnit. This name therefore matches a value
    ''' produced by that entry, not the spreadsheet type directly.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlDisplayUnitType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The group id "excel.xldisplayunit" plus the name in lower case. TypeId repeats
            ' it, so a renamed constant needs both Name and Id changed.
            Return "excel.xldisplayunit.xlhundredmillions"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Every member uses the same "constant" key. Only the group entry has a key of its own.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' The subject and result order is group type in, integer out. It matches SubjectTypeIds
        ''' and ResultTypeIds of the outer class.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlDisplayUnitType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' CanHandle returns Has0Params unchanged, so an access with one argument gets False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' A constant takes no arguments, so any access with parameters falls through this
            ' action.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        ''' <summary>
        ''' Like each member's Execute, this ignores all four arguments and returns the same fixed
        ''' integer on every call.
        ''' </summary>
        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            Dim result As Result
            ' The unit values drop by one per named scale: xlHundreds -2, xlThousands -3,
            ' xlTenThousands -4, xlHundredThousands -5, xlMillions -6, xlTenMillions -7,
            ' xlHundredMillions -8, xlThousandMillions -9, xlMillionMillions -10. Changing one
            ' value breaks both this sequence and the spreadsheet mapping.
            result = IntegerType.Result(-8)

            ' The result is stored on the accessor and the resolved flag is raised in the same
            ' step. Leaving out either one would leave the accessor half-filled.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class


''' <summary>
''' Unit constant for hundreds, the smallest unit in this group.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlHundredsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' There is one Constant action, as in each member class. This class differs from its siblings
    ''' only in its summary, Name, Id and the integer that Execute returns.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' This is the lookup name, matched once the group value exists, as in XlDisplayUnit
            ' followed by xlHundreds.
            Return "xlHundreds"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result type is IntegerType.Id, because Execute returns an IntegerType result.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the display-unit group, so this name is looked up after
            ' XlDisplayUnit.
            Return ExcelXlDisplayUnitType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Worked example: the group prefix "excel.xldisplayunit" plus "." plus the lower-cased
            ' name "xlhundreds" gives this id. The same rule produces each sibling's Id.
            Return "excel.xldisplayunit.xlhundreds"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The type ids are the same pair as in every member's action: the group type as
            ' subject and an integer as result.
            MyBase.New("noparam", attributes, ExcelXlDisplayUnitType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' CanHandle yields exactly the Has0Params value. For example, zero parameters gives True
        ''' and two parameters gives False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True Else Return False
        End Function

        ''' <summary>
        ''' The value is fixed, so repeated calls on any accessor give equal integer results.
        ''' </summary>
        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            Dim result As Result
            ' -2 is the top of the sequence. No unit constant here uses -1 or 0.
            result = IntegerType.Result(-2)

            ' The accessor carries the outcome back. The object returned below is the one stored
            ' here, not a second copy built separately.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
''' <summary>
''' Unit constant for hundred thousands.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlHundredThousandsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' This registers the lone Constant action. Without it the resolver would have an empty action
    ''' list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The name matched in scripts; its lower-case form "xlhundredthousands" ends the Id
            ' below.
            Return "xlHundredThousands"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the display-unit group, like its eight siblings. A different subject
            ' would make this name answer on other values instead.
            Return ExcelXlDisplayUnitType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The group prefix plus the lower-cased name. It must change together with Name if the
            ' constant is renamed.
            Return "excel.xldisplayunit.xlhundredthousands"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The action declares the group type as subject and integer as result, repeating the
            ' outer properties.
            MyBase.New("noparam", attributes, ExcelXlDisplayUnitType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' A parameterless access is required, so an access with arguments does not match this
            ' action.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        ''' <summary>
        ''' Scope, context and resolver go unused, and the answer is the same integer each time.
        ''' </summary>
        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            Dim result As Result
            ' -5 sits between xlTenThousands (-4) and xlMillions (-6).
            result = IntegerType.Result(-5)

            ' As in each action here, the result is stored and then marked resolved before being
            ' returned.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
''' <summary>
''' Unit constant for million millions, the largest unit in this group.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlMillionMillionsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One Constant action is added, the same setup as the other members.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' This is the script name; lower-casing it gives "xlmillionmillions", the last part of
            ' Id.
            Return "xlMillionMillions"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' This is the group type id, the same value XlDisplayUnit returns as its result type.
            Return ExcelXlDisplayUnitType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Id repeats the group prefix literally instead of reading
            ' XlDisplayUnitResolver.Id.
            Return "excel.xldisplayunit.xlmillionmillions"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The argument order is name, flags, subject id, result id, the same as the other
            ' member actions.
            MyBase.New("noparam", attributes, ExcelXlDisplayUnitType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' The If/Else form returns the same value as Has0Params would on its own.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            Dim result As Result
            ' -10 is the lowest value in the sequence. It is one step below xlThousandMillions
            ' (-9), even though the scale grows a thousandfold between them.
            result = IntegerType.Result(-10)

            ' The integer result is stored on the accessor and flagged resolved, then the stored
            ' object is returned.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
''' <summary>
''' Unit constant for millions.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlMillionsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The action list holds a single Constant entry, so CanHandle below is the only test applied.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The script name; its lower-case form "xlmillions" closes the Id string.
            Return "xlMillions"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Members are keyed to the group type, so xlMillions is reached after XlDisplayUnit.
            Return ExcelXlDisplayUnitType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' This id must stay unique among the members. Each sibling's id differs only in its
            ' final segment.
            Return "excel.xldisplayunit.xlmillions"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject is the group type and result is an integer, in step with the outer
            ' SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlDisplayUnitType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Access with any parameters returns False here.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            Dim result As Result
            ' -6 sits between xlHundredThousands (-5) and xlTenMillions (-7).
            result = IntegerType.Result(-6)

            ' The value lands on the accessor before the resolved flag is raised, and that stored
            ' object is returned.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class


''' <summary>
''' Unit constant for ten millions.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlTenMillionsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' A single Constant-flagged action, the same as in each sibling class.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The script name; "xltenmillions" in Id is this text lower-cased.
            Return "xlTenMillions"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Shares the group subject with its siblings, so all nine are found on the same value.
            Return ExcelXlDisplayUnitType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Built by the same pattern: "excel.xldisplayunit." followed by the lower-cased Name.
            Return "excel.xldisplayunit.xltenmillions"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject id and result id here match SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, ExcelXlDisplayUnitType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Returns Has0Params unchanged. A parameterless access gives True.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            Dim result As Result
            ' -7 sits between xlMillions (-6) and xlHundredMillions (-8).
            result = IntegerType.Result(-7)

            ' The fixed integer is stored on the accessor and flagged resolved. The return below
            ' reads back that same object.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
''' <summary>
''' Unit constant for ten thousands.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlTenThousandsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the one parameterless Constant action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The script name; lower-cased it gives "xltenthousands", the end of Id.
            Return "xlTenThousands"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the group type, so the name is matched on the display-unit group
            ' value.
            Return ExcelXlDisplayUnitType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id is the group prefix plus "xltenthousands", kept as a literal rather than
            ' built from Name.
            Return "excel.xldisplayunit.xltenthousands"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The type ids passed here repeat the outer resolver's subject and result ids.
            MyBase.New("noparam", attributes, ExcelXlDisplayUnitType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Only a zero-parameter access is accepted.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            Dim result As Result
            ' -4 sits between xlThousands (-3) and xlHundredThousands (-5).
            result = IntegerType.Result(-4)

            ' Stored, then flagged resolved, then returned from the accessor, the same order as
            ' the other actions.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
''' <summary>
''' Unit constant for thousand millions.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlThousandMillionsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' A lone Constant action, configured exactly as in the other members.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The script name; "xlthousandmillions" in Id is this text lower-cased.
            Return "xlThousandMillions"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Keyed to the group type, like the other members.
            Return ExcelXlDisplayUnitType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The group prefix plus the lower-cased name. A rename needs this literal and Name
            ' changed together.
            Return "excel.xldisplayunit.xlthousandmillions"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The action types mirror the outer properties: group in, integer out.
            MyBase.New("noparam", attributes, ExcelXlDisplayUnitType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Any access that carries parameters yields False.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            Dim result As Result
            ' -9 sits between xlHundredMillions (-8) and xlMillionMillions (-10).
            result = IntegerType.Result(-9)

            ' The accessor takes the integer result and is marked resolved. The stored object is
            ' what gets returned.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
''' <summary>
''' Unit constant for thousands.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlThousandsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Adds the only action, flagged Constant, as in each member class.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The script name; lower-cased it gives "xlthousands", the tail of Id.
            Return "xlThousands"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the group type, so xlThousands is looked up on the value
            ' XlDisplayUnit yields.
            Return ExcelXlDisplayUnitType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The group prefix plus "xlthousands". Like each member's Id, it repeats the prefix
            ' literally.
            Return "excel.xldisplayunit.xlthousands"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result type ids match the outer SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlDisplayUnitType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' The result is True only when the access has no parameters.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            Dim result As Result
            ' -3 sits between xlHundreds (-2) and xlTenThousands (-4). All unit values are
            ' negative, so none of them can collide with the positive values of the other two
            ' groups.
            result = IntegerType.Result(-3)

            ' As in every action in this group, the result is stored and flagged resolved before
            ' the same stored object is returned.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
