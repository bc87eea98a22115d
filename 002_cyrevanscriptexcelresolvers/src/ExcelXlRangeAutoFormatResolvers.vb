' Defines sixteen resolvers. Each one turns a named constant of the xlRangeAutoFormat subject type
' into a fixed integer. Every class is exported through MEF as an IElementResolver and adds one
' nested "noparam" action in InitializeMetadata. It describes itself through Name, the shared Id
' mirrored by TypeId, SubjectTypeIds, ResultTypeIds and ImageKeys. When a reference carries no
' parameters, the action's CanHandle accepts it, and Execute stores an IntegerType result holding
' the class's constant on the accessor and marks it resolved. A reference with parameters is
' declined, and the classes share no state, so editing one constant leaves the others untouched.
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' container importing that contract picks it up without explicit registration. This resolver
''' answers the name xlRangeAutoFormatColor3 with the integer 9.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class xlRangeAutoFormatColor3Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Adds exactly one action to the inherited _actions list. Because that action is the
    ''' no-parameter one, this resolver only handles a bare, argument-free reference to the
    ''' constant; accepting other call shapes would need another action added here.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' DebugEnabled is the only attribute flag supplied, and it is passed unchanged to the base
        ' ElementResolverAction constructor.
        Dim action = New action_noparam(ResolverActionAttributes.DebugEnabled)
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' Each resolver in this file declares its own nested action_noparam. The simple name repeats,
    ''' but the types are distinct, and they differ only in the integer their Execute produces.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' The base constructor receives, in order, the action name "noparam", the attributes,
            ' the subject type id and the result type id. The last two must stay equal to the
            ' outer class's SubjectTypeIds and ResultTypeIds so the action and its resolver
            ' describe the same conversion.
            MyBase.New("noparam", attributes, ExcelXlRangeAutoFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                           context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The whole test is Has0Params. A reference written with any argument, such as
            ' xlRangeAutoFormatColor3(1), makes this return False and the action declines it;
            ' scope and context play no part in the decision.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                                 context As ElementContext, accessor As ElementAccessor) As Object
            ' Resolver, scope and context are ignored. The value is always 9, wrapped by
            ' IntegerType.Result so it is tagged with the integer type rather than handed back as
            ' a bare number.
            Dim res As Result = IntegerType.Result(9)

            ' The result is stored on the accessor before the resolved flag is set, and the same
            ' object is then returned, so the caller can read the value from either the accessor
            ' or the return value.
            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Name equals the class name without its "Resolver" suffix; Id below is this text lowercased
    ''' behind the "excel.xlrangeautoformat." prefix.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlRangeAutoFormatColor3"
        End Get
    End Property

    ''' <summary>
    ''' Although the property name is plural, one type id is returned: the same IntegerType.Id the
    ''' action was built with.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Binds the resolver to ExcelXlRangeAutoFormatType, matching the subject id given to the
    ''' action's constructor.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRangeAutoFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Worked example: "xlRangeAutoFormatColor3" lowercased is "xlrangeautoformatcolor3",
            ' and prefixing "excel.xlrangeautoformat." gives this id. New resolvers should follow
            ' the same pattern so each constant keeps a distinct id.
            Return "excel.xlrangeautoformat.xlrangeautoformatcolor3"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Forwards to the shared Id, so code holding an instance and code using the class name
            ' see the same string.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Every resolver in this file reports the image key "constant".
            Return "constant"
        End Get
    End Property

End Class

''' <summary>
''' Exported the same way as the resolver above; maps xlRangeAutoFormatList1 to the integer 10.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class xlRangeAutoFormatList1Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Only the no-parameter action is registered, so a parameterised use of this name finds no
    ''' handling action in this resolver.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.DebugEnabled)
        _actions.Add(action)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlRangeAutoFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                           context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Returns True for an empty parameter list and False otherwise, with no other inputs
            ' consulted.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                                 context As ElementContext, accessor As ElementAccessor) As Object
            ' Nothing is computed from the inputs, so every execution yields an equal IntegerType
            ' result holding 10.
            Dim res As Result = IntegerType.Result(10)

            ' Result first, then the resolved flag, keeping the accessor from being marked
            ' resolved while its result is still unset within this method.
            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlRangeAutoFormatList1"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRangeAutoFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Name "xlRangeAutoFormatList1" lowercases to "xlrangeautoformatlist1", which follows
            ' the shared "excel.xlrangeautoformat." prefix here.
            Return "excel.xlrangeautoformat.xlrangeautoformatlist1"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Same "constant" image key as the other resolvers.
            Return "constant"
        End Get
    End Property

End Class

''' <summary>
''' Maps xlRangeAutoFormatList2 to 11, one above List1's 10.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class xlRangeAutoFormatList2Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.DebugEnabled)
        _actions.Add(action)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids given here must match SubjectTypeIds and ResultTypeIds
            ' below. Changing one side alone would leave the action and the resolver describing
            ' different types.
            MyBase.New("noparam", attributes, ExcelXlRangeAutoFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                           context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Parameter checking lives entirely here, so Execute below never inspects the
            ' accessor's parameters.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                                 context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 11, wrapped as an integer result.
            Dim res As Result = IntegerType.Result(11)

            accessor.result = res
            ' Marks the accessor as resolved only after its result already holds the value.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlRangeAutoFormatList2"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRangeAutoFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id is fully lowercase while Name keeps its mixed case: "xlRangeAutoFormatList2"
            ' against "excel.xlrangeautoformat.xlrangeautoformatlist2".
            Return "excel.xlrangeautoformat.xlrangeautoformatlist2"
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

End Class

''' <summary>
''' Maps xlRangeAutoFormatList3 to 12. List1 through List3 give the consecutive values 10, 11 and
''' 12.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class xlRangeAutoFormatList3Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' One action only, as in every resolver in this file.
        Dim action = New action_noparam(ResolverActionAttributes.DebugEnabled)
        _actions.Add(action)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlRangeAutoFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                           context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any non-empty parameter list is rejected here rather than in Execute.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                                 context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 12.
            Dim res As Result = IntegerType.Result(12)

            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlRangeAutoFormatList3"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRangeAutoFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Prefix plus the lowercased name "xlrangeautoformatlist3".
            Return "excel.xlrangeautoformat.xlrangeautoformatlist3"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Kept in step with the shared Id by forwarding to it.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

End Class

''' <summary>
''' Maps xlRangeAutoFormatLocalFormat1 to 15. The LocalFormat values are 15, 16, 19 and 20, not
''' consecutive, so each must be read from its own Execute rather than derived from the suffix
''' number.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class xlRangeAutoFormatLocalFormat1Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The single action added here decides everything this resolver can resolve.
        Dim action = New action_noparam(ResolverActionAttributes.DebugEnabled)
        _actions.Add(action)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlRangeAutoFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                           context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only an argument-free reference is accepted.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                                 context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 15.
            Dim res As Result = IntegerType.Result(15)

            ' Result is written before resolved is set, then the same object is returned.
            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlRangeAutoFormatLocalFormat1"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRangeAutoFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Prefix plus the lowercased name "xlrangeautoformatlocalformat1".
            Return "excel.xlrangeautoformat.xlrangeautoformatlocalformat1"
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

End Class

''' <summary>
''' Maps xlRangeAutoFormatLocalFormat2 to 16, one above LocalFormat1.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class xlRangeAutoFormatLocalFormat2Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.DebugEnabled)
        _actions.Add(action)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' Constructor arguments mirror SubjectTypeIds and ResultTypeIds of this class.
            MyBase.New("noparam", attributes, ExcelXlRangeAutoFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                           context As ElementContext, accessor As ElementAccessor) As Boolean
            ' False for any reference that carries parameters.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                                 context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 16.
            Dim res As Result = IntegerType.Result(16)

            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlRangeAutoFormatLocalFormat2"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRangeAutoFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Lowercased name "xlrangeautoformatlocalformat2" after the common prefix.
            Return "excel.xlrangeautoformat.xlrangeautoformatlocalformat2"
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

End Class

''' <summary>
''' Maps xlRangeAutoFormatLocalFormat3 to 19, skipping 17 and 18 after LocalFormat2's 16.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class xlRangeAutoFormatLocalFormat3Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.DebugEnabled)
        _actions.Add(action)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlRangeAutoFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                           context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Same zero-parameter test as every action in this file.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                                 context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 19.
            Dim res As Result = IntegerType.Result(19)

            accessor.result = res
            ' The resolved flag is set only once the result is in place.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlRangeAutoFormatLocalFormat3"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRangeAutoFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Prefix plus "xlrangeautoformatlocalformat3".
            Return "excel.xlrangeautoformat.xlrangeautoformatlocalformat3"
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

End Class

''' <summary>
''' Maps xlRangeAutoFormatLocalFormat4 to 20, one above LocalFormat3.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class xlRangeAutoFormatLocalFormat4Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' One no-parameter action, registered like the others.
        Dim action = New action_noparam(ResolverActionAttributes.DebugEnabled)
        _actions.Add(action)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlRangeAutoFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                           context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                                 context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 20.
            Dim res As Result = IntegerType.Result(20)

            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlRangeAutoFormatLocalFormat4"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRangeAutoFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Prefix plus "xlrangeautoformatlocalformat4".
            Return "excel.xlrangeautoformat.xlrangeautoformatlocalformat4"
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

End Class

''' <summary>
''' Maps xlRangeAutoFormatNone to -4142, the only negative value in this file. A consumer that
''' treats these results as small non-negative numbers, such as indexes, has to allow for it.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class xlRangeAutoFormatNoneResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.DebugEnabled)
        _actions.Add(action)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlRangeAutoFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                           context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Argument-free references only.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                                 context As ElementContext, accessor As ElementAccessor) As Object
            ' -4142 goes through IntegerType.Result with no adjustment, so the sign is kept.
            Dim res As Result = IntegerType.Result(-4142)

            ' As in the other actions, the result is stored first and the resolved flag set after.
            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlRangeAutoFormatNone"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRangeAutoFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Prefix plus "xlrangeautoformatnone".
            Return "excel.xlrangeautoformat.xlrangeautoformatnone"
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

End Class

''' <summary>
''' Maps xlRangeAutoFormatPTNone to 42. Both names end in "None", but this value differs from
''' xlRangeAutoFormatNone's -4142, so the two are not interchangeable.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class xlRangeAutoFormatPTNoneResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.DebugEnabled)
        _actions.Add(action)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlRangeAutoFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                           context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Declines any reference with parameters.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                                 context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 42.
            Dim res As Result = IntegerType.Result(42)

            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlRangeAutoFormatPTNone"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRangeAutoFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Prefix plus "xlrangeautoformatptnone"; the "PT" part is lowercased along with the
            ' rest.
            Return "excel.xlrangeautoformat.xlrangeautoformatptnone"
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

End Class

''' <summary>
''' Maps xlRangeAutoFormatReport10 to 30. Every Report resolver here returns 20 plus its suffix
''' number: Report1 through Report5 give 21 to 25, and Report10 gives 20 + 10 = 30.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class xlRangeAutoFormatReport10Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Single no-parameter action, as elsewhere.
        Dim action = New action_noparam(ResolverActionAttributes.DebugEnabled)
        _actions.Add(action)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlRangeAutoFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                           context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero parameters required.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                                 context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 30.
            Dim res As Result = IntegerType.Result(30)

            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlRangeAutoFormatReport10"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRangeAutoFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Prefix plus "xlrangeautoformatreport10"; no separator is inserted before the number,
            ' so it reads straight after "report".
            Return "excel.xlrangeautoformat.xlrangeautoformatreport10"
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

End Class

''' <summary>
''' Maps xlRangeAutoFormatReport1 to 21, the start of the Report run.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class xlRangeAutoFormatReport1Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.DebugEnabled)
        _actions.Add(action)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlRangeAutoFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                           context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Same acceptance rule as every action in this file.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                                 context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 21, which is 20 + 1.
            Dim res As Result = IntegerType.Result(21)

            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlRangeAutoFormatReport1"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRangeAutoFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Prefix plus "xlrangeautoformatreport1". It differs from Report10's id only by the
            ' trailing "0", so a lookup by prefix alone would match both.
            Return "excel.xlrangeautoformat.xlrangeautoformatreport1"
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

End Class

''' <summary>
''' Maps xlRangeAutoFormatReport2 to 22.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class xlRangeAutoFormatReport2Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.DebugEnabled)
        _actions.Add(action)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlRangeAutoFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                           context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any parameter makes this action decline.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                                 context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 22, which is 20 + 2.
            Dim res As Result = IntegerType.Result(22)

            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlRangeAutoFormatReport2"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRangeAutoFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Prefix plus "xlrangeautoformatreport2".
            Return "excel.xlrangeautoformat.xlrangeautoformatreport2"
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

End Class

''' <summary>
''' Maps xlRangeAutoFormatReport3 to 23.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class xlRangeAutoFormatReport3Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.DebugEnabled)
        _actions.Add(action)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlRangeAutoFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                           context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Argument-free references only.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                                 context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 23, which is 20 + 3.
            Dim res As Result = IntegerType.Result(23)

            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlRangeAutoFormatReport3"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRangeAutoFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Prefix plus "xlrangeautoformatreport3".
            Return "excel.xlrangeautoformat.xlrangeautoformatreport3"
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

End Class

''' <summary>
''' Maps xlRangeAutoFormatReport4 to 24.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class xlRangeAutoFormatReport4Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.DebugEnabled)
        _actions.Add(action)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlRangeAutoFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                           context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Rejects any reference with parameters.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                                 context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 24, which is 20 + 4.
            Dim res As Result = IntegerType.Result(24)

            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlRangeAutoFormatReport4"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRangeAutoFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Prefix plus "xlrangeautoformatreport4".
            Return "excel.xlrangeautoformat.xlrangeautoformatreport4"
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

End Class

''' <summary>
''' Maps xlRangeAutoFormatReport5 to 25, the last resolver in this file.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class xlRangeAutoFormatReport5Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.DebugEnabled)
        _actions.Add(action)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlRangeAutoFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, _
                                           context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Same zero-parameter rule as every other action here.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, _
                                                 context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 25, which is 20 + 5.
            Dim res As Result = IntegerType.Result(25)

            ' Result stored, then the accessor marked resolved, then the stored result returned.
            accessor.result = res
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlRangeAutoFormatReport5"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRangeAutoFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Prefix plus "xlrangeautoformatreport5".
            Return "excel.xlrangeautoformat.xlrangeautoformatreport5"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Image key "constant", shared by all sixteen resolvers.
            Return "constant"
        End Get
    End Property

End Class
