Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF export under IElementResolver is what makes this class discoverable. Without the
''' attribute the constant would not be offered to scripts.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlBottomCountResolver : Inherits AbstractExcelResolver

    ''' <summary>
    ''' Each resolver in this file nests its own action_noparam, so sixteen classes reuse the one
    ''' name without a clash. Inside xlBottomCountResolver, the unqualified name used by
    ''' InitializeMetadata binds to this nested type and to no other.
    ''' </summary>
    Public Class action_noparam : Inherits ElementResolverAction
        ''' <summary>
        ''' The attributes value goes straight to the base constructor and is not read here. The
        ''' flags chosen in InitializeMetadata are therefore the only ones the action carries, and
        ''' "noparam" is the action name passed alongside them.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            ' The last two arguments declare the pivot-filter-type subject and the integer
            ' result. They must stay in step with SubjectTypeIds and ResultTypeIds below, or
            ' the action and its resolver would declare different types.
            MyBase.New("noparam", attributes, ExcelXlPivotFilterTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Only accessor.Has0Params is read. Resolver, scope and context are taken to match the
        ''' overridden signature but play no part, so a given access gets the same answer in any
        ''' scope or context.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Only an access with no arguments matches. Any argument list makes CanHandle
            ' return False, so a call such as xlBottomCount(1) is never accepted by this
            ' action.
            If accessor.Has0Params Then
                Return True
            End If

            ' Reached for every access that carries one or more arguments, whatever their values
            ' or types.
            Return False
        End Function
        ''' <summary>
        ''' Execute does not test Has0Params itself, so the no-argument rule is held by CanHandle
        ''' alone. Execute also leaves resolver, scope and context unread and reports its outcome by
        ''' writing into the accessor it was given.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 2 is the fixed value scripts receive for xlBottomCount. No input reaches this
            ' line, so every call returns the same number. Scripts get only the number and not
            ' the name in the trailing comment, so an edited literal would quietly pick a
            ' different filter type.
            accessor.result = IntegerType.Result(2) ' xlBottomCount
            ' The resolved flag is set together with result. Execute then returns the same
            ' object it stored, so a caller reading accessor.result and a caller using the
            ' return value see one value.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' The override works only through the inherited _actions collection, which this class does not
    ''' declare. The Constant flag reaches the base action through the attributes argument of the
    ''' nested constructor.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' This is the only action the resolver adds, and it is flagged Constant. Its result
        ' comes from a literal and not from any argument.
        _actions.Add( _
            New action_noparam(ResolverActionAttributes.Constant) _
        )
    End Sub

    ''' <summary>
    ''' Name is an instance override while Id below is Shared, so Name can only be read from an
    ''' instance and Id can be read from the class alone.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Name is the mixed-case word scripts use. Id below is a separate lowercase dotted
            ' key, and the two must keep naming the same constant.
            Return "xlBottomCount"
        End Get
    End Property

    ''' <summary>
    ''' IntegerType.Id names the same type whose Result call builds the value in Execute, so the
    ''' declared result type and the produced value agree.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Must match the result type passed to the action constructor above.
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Every class in this file returns this same subject id, so all sixteen constants sit under
    ''' the pivot filter type and are told apart only by Name, Id and literal.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Must match the subject type passed to the action constructor above.
            Return ExcelXlPivotFilterTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Worked example: Name "xlBottomCount" lowercases to "xlbottomcount", and adding the prefix
    ''' gives the string below. The key is written out in full rather than built from Name, so
    ''' renaming one leaves the other unchanged.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            ' The key is the prefix excel.xlpivotfiltertype. followed by the lowercased Name.
            ' It is Shared so it can be read without creating an instance.
            Return "excel.xlpivotfiltertype.xlbottomcount"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Returning the shared Id keeps the instance TypeId identical to the class-level
            ' key.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Every constant in this file uses the same "constant" image key.
            Return "constant"
        End Get
    End Property

End Class
''' <summary>
''' Exported under the same MEF contract as xlBottomCountResolver. No class in this file declares a
''' constructor, so MEF creates each one through the public parameterless constructor that Visual
''' Basic supplies.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlBottomPercentResolver : Inherits AbstractExcelResolver

    ''' <summary>
    ''' Nested here, this action_noparam is a separate type from the one in xlBottomCountResolver
    ''' despite the shared name, and InitializeMetadata below binds to this one.
    ''' </summary>
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The name, subject id and result id match the constructor in
            ' xlBottomCountResolver.action_noparam exactly. Only the literal in Execute and the
            ' resolver's strings tell the two constants apart.
            MyBase.New("noparam", attributes, ExcelXlPivotFilterTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Accepts only a no-argument access, the same as every other constant in this
            ' file.
            If accessor.Has0Params Then
                Return True
            End If

            ' Any access with one argument or more ends here, so this action refuses
            ' xlBottomPercent written with any value.
            Return False
        End Function
        ''' <summary>
        ''' Nothing from the accessor's arguments is read, so every accepted access yields 4.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 4 is the fixed value for xlBottomPercent. The bottom-filter values step by two,
            ' giving 2, 4 and 6, so they are not consecutive.
            accessor.result = IntegerType.Result(4) ' xlBottomPercent
            ' Set only after result holds 4, so by the time resolved reads True here the accessor
            ' already carries this constant.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Registers the same single Constant action as xlBottomCountResolver, so this resolver has
    ''' nothing that accepts arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        _actions.Add( _
            New action_noparam(ResolverActionAttributes.Constant) _
        )
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Compared with xlBottomCountResolver, only this string, the Id string and the literal
            ' 4 differ.
            Return "xlBottomPercent"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPivotFilterTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased form of Name under the shared excel.xlpivotfiltertype. prefix; keep
            ' it in step with Name if either changes.
            Return "excel.xlpivotfiltertype.xlbottompercent"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Reads this class's own Shared Id, not the one in xlBottomCountResolver. Each class
            ' declares its own Shared Id, so the keys are independent, and a copied class keeps
            ' the old key until its Id string is edited.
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
''' Third bottom-filter constant. Its export and members repeat xlBottomPercentResolver, with 6 in
''' place of 4 and its own name strings.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlBottomSumResolver : Inherits AbstractExcelResolver

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPivotFilterTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function
        ''' <summary>
        ''' Across all sixteen classes the literals are 2, 4, 6 and 15 through 27, each used once,
        ''' so no two constants in this file resolve to the same integer.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 6 is the fixed value for xlBottomSum, the last of the 2, 4, 6 bottom-filter
            ' values in this file.
            accessor.result = IntegerType.Result(6) ' xlBottomSum
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        _actions.Add( _
            New action_noparam(ResolverActionAttributes.Constant) _
        )
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlBottomSum"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPivotFilterTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Worked example: "xlBottomSum" lowercases to "xlbottomsum", which is the tail of the key
    ''' below after the prefix.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased form of Name under the shared prefix.
            Return "excel.xlpivotfiltertype.xlbottomsum"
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
''' First caption class in file order; every literal from here to the end of the file falls between
''' 15 and 27.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlCaptionBeginsWithResolver : Inherits AbstractExcelResolver

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject id is the same pivot filter type the bottom constants use. Caption and
            ' bottom constants therefore share one subject and differ only in value and names.
            MyBase.New("noparam", attributes, ExcelXlPivotFilterTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function
        ''' <summary>
        ''' Pairs with xlCaptionDoesNotBeginWithResolver, which returns 18. The two classes differ
        ''' only in this literal and in their Name and Id strings.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 17 is the fixed value for xlCaptionBeginsWith. Caption values are not assigned
            ' in file order, so each literal must be checked against its own trailing comment.
            accessor.result = IntegerType.Result(17) ' xlCaptionBeginsWith
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        _actions.Add( _
            New action_noparam(ResolverActionAttributes.Constant) _
        )
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlCaptionBeginsWith"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPivotFilterTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased form of Name under the shared prefix.
            Return "excel.xlpivotfiltertype.xlcaptionbeginswith"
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
''' Exported like the others. It differs from its siblings only in the literal 21 and in the strings
''' that name xlCaptionContains.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlCaptionContainsResolver : Inherits AbstractExcelResolver

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPivotFilterTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' The test looks at the argument count alone, so xlCaptionContains followed by any
            ' argument list falls through to the False below.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function
        ''' <summary>
        ''' Resolver, scope and context stay unread, and the 21 comes only from the literal.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 21 is the fixed value for xlCaptionContains. Its negated form,
            ' xlCaptionDoesNotContain, is 22.
            accessor.result = IntegerType.Result(21) ' xlCaptionContains
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        _actions.Add( _
            New action_noparam(ResolverActionAttributes.Constant) _
        )
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' No code links Name to the literal 21. Changing one leaves the other as it was, so
            ' both must be edited together.
            Return "xlCaptionContains"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPivotFilterTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased form of Name under the shared prefix.
            Return "excel.xlpivotfiltertype.xlcaptioncontains"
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
''' Negated counterpart of xlCaptionBeginsWithResolver. The structure is unchanged, and only the
''' literal 18 and the name strings differ.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlCaptionDoesNotBeginWithResolver : Inherits AbstractExcelResolver

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPivotFilterTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 18 is the fixed value for xlCaptionDoesNotBeginWith, one above
            ' xlCaptionBeginsWith at 17.
            accessor.result = IntegerType.Result(18) ' xlCaptionDoesNotBeginWith
            ' As in every class here, result and resolved are written on each call, so a repeated
            ' access stores and reports 18 again each time.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        _actions.Add( _
            New action_noparam(ResolverActionAttributes.Constant) _
        )
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' The negated name keeps the same pattern as the others: mixed case here, and
            ' lowercased after the prefix in Id.
            Return "xlCaptionDoesNotBeginWith"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPivotFilterTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Worked example: "xlCaptionDoesNotBeginWith" lowercases to "xlcaptiondoesnotbeginwith", which
    ''' matches the key below after the prefix, character for character.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased form of Name under the shared prefix.
            Return "excel.xlpivotfiltertype.xlcaptiondoesnotbeginwith"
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
''' Negated counterpart of xlCaptionContainsResolver, which returns 21; the literal here is 22.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlCaptionDoesNotContainResolver : Inherits AbstractExcelResolver

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPivotFilterTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' The rule matches the one in xlCaptionContainsResolver, so both halves of the pair accept
        ''' exactly the same access shapes and differ only in the value produced.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 22 is the fixed value for xlCaptionDoesNotContain, one above xlCaptionContains
            ' at 21.
            accessor.result = IntegerType.Result(22) ' xlCaptionDoesNotContain
            accessor.resolved = True

            ' Returns the object just stored, 22 passed through IntegerType.Result. Execute
            ' changes nothing on the accessor besides result and resolved.
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        _actions.Add( _
            New action_noparam(ResolverActionAttributes.Constant) _
        )
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlCaptionDoesNotContain"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPivotFilterTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Worked example: "xlCaptionDoesNotContain" becomes "xlcaptiondoesnotcontain" after
    ''' lowercasing, the tail of the key below.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased form of Name under the shared prefix.
            Return "excel.xlpivotfiltertype.xlcaptiondoesnotcontain"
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
''' Negated counterpart of xlCaptionEndsWithResolver; it returns 20 where that class returns 19.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlCaptionDoesNotEndWithResolver : Inherits AbstractExcelResolver

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPivotFilterTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 20 is the fixed value for xlCaptionDoesNotEndWith, one above xlCaptionEndsWith
            ' at 19.
            accessor.result = IntegerType.Result(20) ' xlCaptionDoesNotEndWith
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Registers one Constant action, so this resolver offers only the no-argument form of
    ''' xlCaptionDoesNotEndWith.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        _actions.Add( _
            New action_noparam(ResolverActionAttributes.Constant) _
        )
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlCaptionDoesNotEndWith"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPivotFilterTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased form of Name under the shared prefix.
            Return "excel.xlpivotfiltertype.xlcaptiondoesnotendwith"
        End Get
    End Property

    ''' <summary>
    ''' TypeId and Id return the same string, so code keyed on either sees
    ''' excel.xlpivotfiltertype.xlcaptiondoesnotendwith.
    ''' </summary>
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
''' Negated counterpart of xlCaptionEqualsResolver; it returns 16 where that class returns 15.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlCaptionDoesNotEqualResolver : Inherits AbstractExcelResolver

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPivotFilterTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Uses the same single Has0Params test as every class here. No branch inspects argument
        ''' values.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 16 is the fixed value for xlCaptionDoesNotEqual, one above xlCaptionEquals at
            ' 15.
            accessor.result = IntegerType.Result(16) ' xlCaptionDoesNotEqual
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        _actions.Add( _
            New action_noparam(ResolverActionAttributes.Constant) _
        )
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlCaptionDoesNotEqual"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPivotFilterTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Worked example: "xlCaptionDoesNotEqual" lowercases to "xlcaptiondoesnotequal", the tail of
    ''' the key below.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased form of Name under the shared prefix.
            Return "excel.xlpivotfiltertype.xlcaptiondoesnotequal"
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
''' Positive half of the 19/20 pair. The negated value is held by xlCaptionDoesNotEndWithResolver,
''' which appears earlier in the file.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlCaptionEndsWithResolver : Inherits AbstractExcelResolver

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPivotFilterTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function
        ''' <summary>
        ''' Resolver, scope and context are ignored, so every access accepted by CanHandle yields
        ''' 19.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 19 is the fixed value for xlCaptionEndsWith. Each positive caption test here is
            ' followed by its negation at the next number: 15/16, 17/18, 19/20 and 21/22.
            accessor.result = IntegerType.Result(19) ' xlCaptionEndsWith
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        _actions.Add( _
            New action_noparam(ResolverActionAttributes.Constant) _
        )
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlCaptionEndsWith"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPivotFilterTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased form of Name under the shared prefix.
            Return "excel.xlpivotfiltertype.xlcaptionendswith"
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
''' Positive half of the 15/16 pair, and the holder of the lowest caption literal.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlCaptionEqualsResolver : Inherits AbstractExcelResolver

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPivotFilterTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function
        ''' <summary>
        ''' Because the value is a literal, this constant resolves to 15 whatever scope or context
        ''' the call arrives with.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 15 is the fixed value for xlCaptionEquals, the lowest caption value in this
            ' file.
            accessor.result = IntegerType.Result(15) ' xlCaptionEquals
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Adds one Constant action only; no argument form is registered for xlCaptionEquals.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        _actions.Add( _
            New action_noparam(ResolverActionAttributes.Constant) _
        )
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlCaptionEquals"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPivotFilterTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Worked example: "xlCaptionEquals" lowercases to "xlcaptionequals", the tail of the key
    ''' below.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased form of Name under the shared prefix.
            Return "excel.xlpivotfiltertype.xlcaptionequals"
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
''' Holds the highest literal in the file, 27; its members otherwise match the other caption
''' classes.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlCaptionIsBetweenResolver : Inherits AbstractExcelResolver

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPivotFilterTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' The action stores no bounds of any kind. Like every action here, it accepts only a
        ''' no-argument access and yields only 27.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 27 is the fixed value for xlCaptionIsBetween, the highest value in this file. It
            ' follows the comparison values 23 to 26.
            accessor.result = IntegerType.Result(27) ' xlCaptionIsBetween
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        _actions.Add( _
            New action_noparam(ResolverActionAttributes.Constant) _
        )
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Name "xlCaptionIsBetween" and the tail of Id, "xlcaptionisbetween", differ only by
            ' case.
            Return "xlCaptionIsBetween"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPivotFilterTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased form of Name under the shared prefix.
            Return "excel.xlpivotfiltertype.xlcaptionisbetween"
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
''' Or-equal half of the 23/24 pair. It sits in the file before xlCaptionIsGreaterThanResolver,
''' which holds 23.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlCaptionIsGreaterThanOrEqualToResolver : Inherits AbstractExcelResolver

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPivotFilterTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 24 is the fixed value for xlCaptionIsGreaterThanOrEqualTo, one above
            ' xlCaptionIsGreaterThan at 23.
            accessor.result = IntegerType.Result(24) ' xlCaptionIsGreaterThanOrEqualTo
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        _actions.Add( _
            New action_noparam(ResolverActionAttributes.Constant) _
        )
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlCaptionIsGreaterThanOrEqualTo"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPivotFilterTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Worked example: "xlCaptionIsGreaterThanOrEqualTo" lowercases to
    ''' "xlcaptionisgreaterthanorequalto", the tail of the key below.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased form of Name under the shared prefix.
            Return "excel.xlpivotfiltertype.xlcaptionisgreaterthanorequalto"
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
''' Holds 23, the lowest of the comparison literals 23 to 26, while its or-equal partner above holds
''' 24.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlCaptionIsGreaterThanResolver : Inherits AbstractExcelResolver

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPivotFilterTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function
        ''' <summary>
        ''' The stored value never varies, so two accesses to xlCaptionIsGreaterThan always get
        ''' equal results here.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 23 is the fixed value for xlCaptionIsGreaterThan, the first of the caption
            ' comparison values 23 to 26.
            accessor.result = IntegerType.Result(23) ' xlCaptionIsGreaterThan
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        _actions.Add( _
            New action_noparam(ResolverActionAttributes.Constant) _
        )
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlCaptionIsGreaterThan"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPivotFilterTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased form of Name under the shared prefix.
            Return "excel.xlpivotfiltertype.xlcaptionisgreaterthan"
        End Get
    End Property

    ''' <summary>
    ''' Returns this class's own Id, so its TypeId ends in xlcaptionisgreaterthan and not in the
    ''' or-equal key of the class above.
    ''' </summary>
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
''' Or-equal half of the 25/26 pair. It is placed before xlCaptionIsLessThanResolver, which holds
''' 25.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlCaptionIsLessThanOrEqualToResolver : Inherits AbstractExcelResolver

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPivotFilterTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Rejects any argument list by the same Has0Params test used throughout the file.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 26 is the fixed value for xlCaptionIsLessThanOrEqualTo, one above
            ' xlCaptionIsLessThan at 25.
            accessor.result = IntegerType.Result(26) ' xlCaptionIsLessThanOrEqualTo
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        _actions.Add( _
            New action_noparam(ResolverActionAttributes.Constant) _
        )
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlCaptionIsLessThanOrEqualTo"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPivotFilterTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Worked example: "xlCaptionIsLessThanOrEqualTo" lowercases to "xlcaptionislessthanorequalto",
    ''' the tail of the key below.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased form of Name under the shared prefix.
            Return "excel.xlpivotfiltertype.xlcaptionislessthanorequalto"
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
''' Last class in the file, holding 25. With it, the literals 23 to 26 are all taken by the four
''' comparison classes.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlCaptionIsLessThanResolver : Inherits AbstractExcelResolver

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPivotFilterTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' 25 is the fixed value for xlCaptionIsLessThan. Its or-equal form,
            ' xlCaptionIsLessThanOrEqualTo, is 26.
            accessor.result = IntegerType.Result(25) ' xlCaptionIsLessThan
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Registers one Constant action, like every resolver in the file. The file as a whole
    ''' therefore adds sixteen constants and no action that takes arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        _actions.Add( _
            New action_noparam(ResolverActionAttributes.Constant) _
        )
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlCaptionIsLessThan"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPivotFilterTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased form of Name under the shared prefix.
            Return "excel.xlpivotfiltertype.xlcaptionislessthan"
        End Get
    End Property

    ''' <summary>
    ''' Like every TypeId here, this returns the class's own Shared Id, so editing the Id string
    ''' changes both keys at once.
    ''' </summary>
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
