' Makes the range-sorting method SortSpecial available to scripts through a resolver that MEF can
' discover by its IElementResolver export. InitializeMetadata registers a single action whose
' fifteen parameter descriptors list, in order, the positional arguments a script may pass, and
' the read-only properties supply the resolver's name, identifiers, subject and result types and
' image key. The nested action's CanHandle accepts only when the previous element produced an
' Excel range. Execute then takes that range object, parses however many arguments the accessor
' carries, and calls SortSpecial on it by late binding. It wraps the return value as a generic
' object result, stores it on the accessor and marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The export attribute makes this class discoverable as an IElementResolver through MEF
''' composition, so it is picked up without any code here creating it by name.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class SortSpecialResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Fills the inherited _actions list with this resolver's only action, so anything that reads
    ''' _actions before this runs finds nothing from this resolver.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' The value 0 is passed for the attributes argument, and the constructor hands it
        ' unchanged to the base action.
        Dim action_range_sortspecial2 As New action_range_sortspecial(0)
        ' Descriptors are added in the same positional order that Execute uses: script argument 1
        ' is SortMethod, 2 is Key1, 3 is Order1, and so on. Reordering these lines without
        ' reordering Execute would mislabel every later argument.
        action_range_sortspecial2.Add(New ElementResolverParameter("SortMethod", ExcelXlSortMethodType.Id, False))
        ' Keys are described with the generic object type id, while sort options use the specific
        ' Excel enumeration type ids.
        action_range_sortspecial2.Add(New ElementResolverParameter("Key1", ObjectType.Id, False))
        action_range_sortspecial2.Add(New ElementResolverParameter("Order1", ExcelXlSortOrderType.Id, False))
        ' Type sits between Order1 and Key2 because that is where Execute passes it (sortMethod,
        ' key1, order1, type, key2, ...). Keys and orders are therefore not grouped together.
        action_range_sortspecial2.Add(New ElementResolverParameter("Type", ObjectType.Id, False))
        action_range_sortspecial2.Add(New ElementResolverParameter("Key2", ObjectType.Id, False))
        action_range_sortspecial2.Add(New ElementResolverParameter("Order2", ExcelXlSortOrderType.Id, False))
        action_range_sortspecial2.Add(New ElementResolverParameter("Key3", ObjectType.Id, False))
        action_range_sortspecial2.Add(New ElementResolverParameter("Order3", ExcelXlSortOrderType.Id, False))
        ' Header is ninth, so a script must supply all eight earlier arguments to set it, since
        ' Execute maps arguments only by position.
        action_range_sortspecial2.Add(New ElementResolverParameter("Header", ExcelXlYesNoGuessType.Id, False))
        action_range_sortspecial2.Add(New ElementResolverParameter("OrderCustom", ObjectType.Id, False))
        action_range_sortspecial2.Add(New ElementResolverParameter("MatchCase", ObjectType.Id, False))
        action_range_sortspecial2.Add(New ElementResolverParameter("Orientation", ExcelXlSortOrientationType.Id, False))
        action_range_sortspecial2.Add(New ElementResolverParameter("DataOption1", ExcelXlSortDataOptionType.Id, False))
        action_range_sortspecial2.Add(New ElementResolverParameter("DataOption2", ExcelXlSortDataOptionType.Id, False))
        ' DataOption3 is the fifteenth and last descriptor, which matches the largest argument
        ' count Execute has a branch for.
        action_range_sortspecial2.Add(New ElementResolverParameter("DataOption3", ExcelXlSortDataOptionType.Id, False))

        ' With only this action registered, every SortSpecial call on a range goes through
        ' action_range_sortspecial, whatever the argument count.
        _actions.Add(action_range_sortspecial2)
    End Sub

    ''' <summary>
    ''' Plain resolver name, kept separate from the dotted identifier that Id and TypeId return.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "SortSpecial"
        End Get
    End Property

    ''' <summary>
    ''' Only Excel range values are declared as subjects, which agrees with the type check in
    ''' CanHandle.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    ''' <summary>
    ''' The result is declared as the generic object type because the late-bound SortSpecial call
    ''' returns an untyped value.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so other code can read this identifier without an instance; TypeId below returns the
    ''' same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.sortspecial"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "sortspecial"
        End Get
    End Property


    ''' <summary>
    ''' Nested action that does the work: it takes the range produced by the previous step and
    ''' forwards 0 to 15 parsed arguments to that range's SortSpecial method.
    ''' </summary>
    Public Class action_range_sortspecial
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Gives the base action the label "range" and the same subject and result type ids
            ' that the outer resolver declares.
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Only the previous accessor's result is examined; the resolver, scope and context
        ''' arguments play no part in the decision.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The test compares type id strings, so a previous result carrying any id other than
            ' ExcelRangeType.Id makes this return False.
            If (accessor.prev.result.TypeId = ExcelRangeType.Id) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Chooses the branch that matches the argument count and parses each argument with
        ''' ScriptUtils.ParseAccessorParam. It then calls SortSpecial with exactly that many
        ''' positional arguments, so any trailing parameters are left unsupplied. If no branch
        ''' matches, nothing is called, resolved is left as it was, and the existing accessor.result
        ''' is returned.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.Has0Params) Then
                ' Each branch reads the range again from the previous result. Because obj is
                ' declared Object, the SortSpecial member is found at run time on whatever object
                ' is there.
                Dim obj As Object = accessor.prev.result.obj
                ' The brackets only escape the identifier. The call binds late and fails at run
                ' time if the object has no SortSpecial member that accepts this argument count.
                Dim result As Object = obj.[SortSpecial]()
                ' Every branch that makes the call wraps its raw return value with
                ' ObjectType.Result and then sets resolved to True, so both fields change
                ' together.
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            ElseIf (accessor.Has1Params) Then
                Dim obj As Object = accessor.prev.result.obj
                ' SortMethod is passed as parsed; nothing here converts it to the sort-method type
                ' named in its descriptor.
                Dim sortMethod As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim result As Object = obj.[SortSpecial](sortMethod)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            ElseIf (accessor.Has2Params) Then
                Dim obj As Object = accessor.prev.result.obj
                Dim sortMethod As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' With two script arguments, param1 and param2 become sortMethod and key1,
                ' matching the first two descriptors.
                Dim key1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim result As Object = obj.[SortSpecial](sortMethod, key1)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            ElseIf (accessor.Has3Params) Then
                Dim obj As Object = accessor.prev.result.obj
                Dim sortMethod As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim key1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' With three arguments the call is SortSpecial(sortMethod, key1, order1), which is
                ' the smallest call that sets a key together with its order.
                Dim order1 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim result As Object = obj.[SortSpecial](sortMethod, key1, order1)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            ElseIf (accessor.Has4Params) Then
                Dim obj As Object = accessor.prev.result.obj
                Dim sortMethod As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim key1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim order1 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' The fourth argument is Type, not Key2, so four arguments produce
                ' SortSpecial(sortMethod, key1, order1, type).
                Dim type As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim result As Object = obj.[SortSpecial](sortMethod, key1, order1, type)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            ElseIf (accessor.Has5Params) Then
                Dim obj As Object = accessor.prev.result.obj
                Dim sortMethod As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim key1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim order1 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim type As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' A second key can only be given as the fifth argument, after Type has been
                ' supplied.
                Dim key2 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim result As Object = obj.[SortSpecial](sortMethod, key1, order1, type, key2)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            ElseIf (accessor.Has6Params) Then
                Dim obj As Object = accessor.prev.result.obj
                Dim sortMethod As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim key1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim order1 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim type As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim key2 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Each branch parses all of its arguments again, so any change to how one argument
                ' is parsed has to be repeated in every branch that reads it.
                Dim order2 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim result As Object = obj.[SortSpecial](sortMethod, key1, order1, type, key2, order2)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            ElseIf (accessor.Has7Params) Then
                Dim obj As Object = accessor.prev.result.obj
                Dim sortMethod As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim key1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim order1 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim type As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim key2 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim order2 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Key3 is the seventh argument; with seven arguments the third key has no order of
                ' its own.
                Dim key3 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim result As Object = obj.[SortSpecial](sortMethod, key1, order1, type, key2, order2, key3)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            ElseIf (accessor.Has8Params) Then
                Dim obj As Object = accessor.prev.result.obj
                Dim sortMethod As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim key1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim order1 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim type As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim key2 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim order2 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim key3 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' The eighth argument completes the third key and order pair, so eight arguments
                ' cover every key setting.
                Dim order3 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim result As Object = obj.[SortSpecial](sortMethod, key1, order1, type, key2, order2, key3, order3)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            ElseIf (accessor.Has9Params) Then
                Dim obj As Object = accessor.prev.result.obj
                Dim sortMethod As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim key1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim order1 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim type As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim key2 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim order2 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim key3 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim order3 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Header comes only from the ninth argument, after all three key and order pairs.
                Dim header As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim result As Object = obj.[SortSpecial](sortMethod, key1, order1, type, key2, order2, key3, order3, header)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            ElseIf (accessor.Has10Params) Then
                Dim obj As Object = accessor.prev.result.obj
                Dim sortMethod As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim key1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim order1 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim type As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim key2 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim order2 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim key3 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim order3 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim header As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' OrderCustom is the tenth argument; from this branch on, the call is split across
                ' two lines with the VB line-continuation character.
                Dim orderCustom As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim result As Object = obj.[SortSpecial](sortMethod, key1, order1, type, key2, order2, key3, order3, header, orderCustom)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            ElseIf (accessor.Has11Params) Then
                Dim obj As Object = accessor.prev.result.obj
                Dim sortMethod As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim key1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim order1 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim type As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim key2 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim order2 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim key3 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim order3 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim header As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim orderCustom As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' MatchCase is the eleventh argument and is passed untyped, as its object
                ' descriptor says.
                Dim matchCase As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim result As Object = obj.[SortSpecial](sortMethod, key1, order1, type, key2, order2, key3, order3, header, _
                    orderCustom, matchCase)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            ElseIf (accessor.Has12Params) Then
                Dim obj As Object = accessor.prev.result.obj
                Dim sortMethod As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim key1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim order1 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim type As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim key2 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim order2 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim key3 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim order3 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim header As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim orderCustom As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim matchCase As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Orientation is the twelfth argument, parsed the same way as the rest.
                Dim orientation As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim result As Object = obj.[SortSpecial](sortMethod, key1, order1, type, key2, order2, key3, order3, header, _
                    orderCustom, matchCase, orientation)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            ElseIf (accessor.Has13Params) Then
                Dim obj As Object = accessor.prev.result.obj
                Dim sortMethod As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim key1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim order1 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim type As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim key2 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim order2 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim key3 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim order3 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim header As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim orderCustom As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim matchCase As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim orientation As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' DataOption1 is the thirteenth argument and is positioned to pair with Key1, even
                ' though it comes long after that key.
                Dim dataOption1 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim result As Object = obj.[SortSpecial](sortMethod, key1, order1, type, key2, order2, key3, order3, header, _
                    orderCustom, matchCase, orientation, dataOption1)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            ElseIf (accessor.Has14Params) Then
                Dim obj As Object = accessor.prev.result.obj
                Dim sortMethod As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim key1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim order1 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim type As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim key2 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim order2 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim key3 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim order3 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim header As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim orderCustom As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim matchCase As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim orientation As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim dataOption1 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' DataOption2 is the fourteenth argument and pairs with Key2 in the same way.
                Dim dataOption2 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim result As Object = obj.[SortSpecial](sortMethod, key1, order1, type, key2, order2, key3, order3, header, _
                    orderCustom, matchCase, orientation, dataOption1, dataOption2)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            ElseIf (accessor.Has15Params) Then
                Dim obj As Object = accessor.prev.result.obj
                Dim sortMethod As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim key1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim order1 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim type As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim key2 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim order2 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim key3 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim order3 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim header As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim orderCustom As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim matchCase As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim orientation As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim dataOption1 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim dataOption2 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' The fifteenth argument is the last one handled, so a sixteenth falls through to
                ' the return with no call made.
                Dim dataOption3 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim result As Object = obj.[SortSpecial](sortMethod, key1, order1, type, key2, order2, key3, order3, header, _
                    orderCustom, matchCase, orientation, dataOption1, dataOption2, dataOption3)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            End If
            ' Returns the value just stored by the matching branch, or whatever accessor.result
            ' already held if no branch matched.
            Return accessor.result
        End Function
    End Class

End Class
