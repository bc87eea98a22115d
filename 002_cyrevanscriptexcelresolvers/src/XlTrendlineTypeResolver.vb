' Provides the trendline-type family of script-element resolvers. One resolver turns an Excel
' subject into a typed XlTrendlineType handle. Six member resolvers each take that handle as their
' subject and yield a fixed integer. A reference therefore resolves in two steps, from the Excel
' object to the type and from the type to a named member, and the dotted Id strings follow the
' same path. All seven classes are exported through MEF as IElementResolver so a composition
' container can find them, and each registers one nested action that accepts only zero-parameter
' references.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Type-level resolver whose subject is ExcelType and whose result is ExcelXlTrendlineTypeType.
''' Every member resolver below declares that same result type as its subject, so renaming or
''' changing it on one side without the other breaks the two-step chain.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlTrendlineTypeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' This resolver passes attribute value 0, while the member resolvers pass Convertaion. The
        ' unqualified name action_noparam binds to this class's own nested type, not to the
        ' identically named nested classes of the sibling resolvers, so code copied between
        ' resolvers keeps pointing at its own action.
        _actions.Add(New action_noparam(0))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlTrendlineType"
        End Get
    End Property

    ''' <summary>
    ''' ResultTypeIds and SubjectTypeIds must agree with the last two arguments that the nested
    ''' action hands to its base constructor, which are ExcelType.Id as subject and
    ''' ExcelXlTrendlineTypeType.Id as result.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlTrendlineTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so other code can refer to the id without an instance; TypeId returns the same
    ''' string. Member ids extend it with a dot and the lower-cased member name, for example
    ''' "excel.xltrendlinetype.xllinear".
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xltrendlinetype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' The type resolver uses its own image key, whereas every member resolver in this file uses
    ''' "constant".
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xltrendlinetype"
        End Get
    End Property

    ''' <summary>
    ''' Registered action named "noparam". The base constructor receives the subject type id
    ''' (ExcelType) and the result type id (the trendline type), which tie the action to the
    ''' resolver's declared types.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlTrendlineTypeType.Id)
        End Sub

        ''' <summary>
        ''' The action accepts an element only when the accessor reports zero parameters, so a
        ''' reference written with any arguments is declined here.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' The Result carries a TypeId and no value, making it a typed handle that the member
        ''' resolvers then resolve against. The Result is stored on the accessor, the accessor is
        ''' marked resolved, and the same object is returned, so a caller can read it either way.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim res As Result = New Result
            res.TypeId = ExcelXlTrendlineTypeType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Member resolver whose subject is the trendline type and whose result is IntegerType. It resolves
''' a zero-argument reference to a fixed integer.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlLinearResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Every member resolver in this file registers its action with Convertaion, which differs
        ' from the 0 passed by the type resolver above.
        _actions.Add(New action_noparam(ResolverActionAttributes.Convertaion))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlLinear"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlTrendlineTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xltrendlinetype.xllinear"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids here must stay equal to this class's SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlTrendlineTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' IntegerType.Result wraps the constant. For example, xlLinear referenced with no
            ' arguments on a trendline-type handle passes CanHandle and resolves to an integer
            ' result of -4132.
            Dim res As Result = IntegerType.Result(-4132)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Same shape as xlLinearResolver; only Name, Id and the returned constant differ. Keeping Name and
''' Id unique within the group is what distinguishes the members.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlLogarithmicResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Convertaion))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlLogarithmic"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlTrendlineTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xltrendlinetype.xllogarithmic"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTrendlineTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' xlLogarithmic resolves to -4133, one below xlLinear's value.
            Dim res As Result = IntegerType.Result(-4133)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Member resolver for xlMovingAvg, built on the same pattern as the other members.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlMovingAvgResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Convertaion))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlMovingAvg"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlTrendlineTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xltrendlinetype.xlmovingavg"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTrendlineTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The constant here is a small positive 6, unlike the negative values of xlLinear and
            ' xlLogarithmic, so the group's values do not form a single range.
            Dim res As Result = IntegerType.Result(6)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Member resolver for xlPolynomial, built on the same pattern.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPolynomialResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Convertaion))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPolynomial"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlTrendlineTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xltrendlinetype.xlpolynomial"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTrendlineTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' A zero-argument xlPolynomial reference resolves to the integer 3.
            Dim res As Result = IntegerType.Result(3)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Member resolver for xlPower, built on the same pattern.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPowerResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Convertaion))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPower"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlTrendlineTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xltrendlinetype.xlpower"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTrendlineTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' A zero-argument xlPower reference resolves to the integer 4.
            Dim res As Result = IntegerType.Result(4)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Member resolver for xlExponential, built on the same pattern.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlExponentialResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Convertaion))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlExponential"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlTrendlineTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xltrendlinetype.xlexponential"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTrendlineTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' A zero-argument xlExponential reference resolves to the integer 5. Across the group,
            ' the values from xlPolynomial through xlMovingAvg run 3, 4, 5, 6.
            Dim res As Result = IntegerType.Result(5)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
