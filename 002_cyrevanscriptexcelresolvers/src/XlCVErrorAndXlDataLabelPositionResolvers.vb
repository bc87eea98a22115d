' Exports, through the managed extensibility framework, element resolvers for two enumeration
' types and for their named integer constants. Each resolver class pairs a subject type id with a
' result type id, and its InitializeMetadata adds one nested action that accepts only
' parameterless accesses and writes its result onto the ElementAccessor. XlCVErrorResolver and
' XlDataLabelPositionResolver take ExcelType.Id as subject and yield a Result carrying only a type
' id. That type id is the subject of the member resolvers after each of them, which yield
' IntegerType results holding fixed numbers. A lookup therefore chains from ExcelType to XlCVError
' to xlErrDiv0 and ends in an integer, and the Id strings follow the same chain as dotted
' lower-case paths.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolver for the XlCVError enumeration type itself. The Export attribute lets a composition
''' container discover it as an IElementResolver part, with no explicit registration. It produces a
''' type, not a value, and its result type id is the subject type id of every xlErr* resolver in
''' this file, which is what links them under it.
''' </summary>
<Export(GetType(IElementResolver))> Public Class XlCVErrorResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Kept public and parameterless so the composition container can create the exported part
    ''' without an importing constructor.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Adds the single action to the inherited _actions list with no attributes, unlike the member
    ''' resolvers, which pass Constant because they yield fixed values. The unqualified
    ''' action_noparam here binds to this class's own nested type, not to the identically named
    ''' types in the other resolvers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 = New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action1)
    End Sub

    ''' <summary>
    ''' Name keeps its mixed casing, while Id below is an all lower-case dotted path, so the two
    ''' strings are not interchangeable when matching.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlCVError"
        End Get
    End Property

    ''' <summary>
    ''' Returns the enumeration's own type id. The xlErr* resolvers return the same id from
    ''' SubjectTypeIds, so changing it here breaks the link between this type and its members.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlCVErrorType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is the root ExcelType, placing this enumeration one level below it.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so other code can read the id without an instance; TypeId forwards to it. Each member
    ''' resolver's Id begins with this string followed by a dot, as in excel.xlcverror.xlerrdiv0.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlcverror"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Type-level resolvers use their own lower-case key here, while every constant member in this
    ''' file uses the shared key constant.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xlcverror"
        End Get
    End Property


    ''' <summary>
    ''' Handles the access with no arguments. Every resolver in this file nests its own class of
    ''' this same name, each passing different type ids to its base constructor, so copying one
    ''' between resolvers without fixing those ids would mislabel the action.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the action name, the attributes supplied by InitializeMetadata, then the
            ' subject and result type ids in the same order as the outer class's SubjectTypeIds
            ' and ResultTypeIds, which must stay in step with those properties.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlCVErrorType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the access only when it has no parameters; an access with any argument returns
        ''' False, and the only action this class adds has nothing else to offer for it.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' A new Result is built on each call and only its TypeId is set, so the outcome
            ' describes the enumeration type and carries no data value.
            Dim type As New Result()
            type.TypeId = ExcelXlCVErrorType.Id
            accessor.result = type

            ' The result is stored on the accessor before resolved is set, so once the flag is
            ' true the accessor already holds this call's Result.
            accessor.resolved = True
            ' Returns the object just stored on the accessor, so the caller's return value and
            ' accessor.result are the same Result.
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Constant member of the XlCVError enumeration. Its subject is the enumeration's type id and its
''' result is an integer, so it is reached through XlCVErrorResolver rather than from ExcelType
''' directly.
''' </summary>
<Export(GetType(IElementResolver))> Public Class xlErrDiv0Resolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Marks the action Constant, because Execute yields the same number on every call; the
        ' type-level resolvers pass None instead.
        Dim action1 = New action_noparam(ResolverActionAttributes.[Constant])
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlErrDiv0"
        End Get
    End Property

    ''' <summary>
    ''' The result type is IntegerType, not the enumeration type, so the member resolves to a plain
    ''' integer.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Ties this member to XlCVErrorResolver, whose ResultTypeIds returns this same id.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlCVErrorType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Built from the parent id excel.xlcverror plus a dot and the lower-cased Name, giving
            ' excel.xlcverror.xlerrdiv0.
            Return "excel.xlcverror.xlerrdiv0"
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The ids here are the outer class's subject and result, ExcelXlCVErrorType.Id then
            ' IntegerType.Id, the reverse role of the parent's action, where ExcelXlCVErrorType.Id
            ' was the result.
            MyBase.New("noparam", attributes, ExcelXlCVErrorType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The value comes only from the literal: every parameterless access yields an
            ' IntegerType result holding 2007, whatever the scope or context.
            Dim type = IntegerType.Result(2007)
            accessor.result = type

            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Constant member of XlCVError named xlErrName, built like xlErrDiv0Resolver with its own Name, Id
''' and literal.
''' </summary>
<Export(GetType(IElementResolver))> Public Class xlErrNameResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action1 = New action_noparam(ResolverActionAttributes.[Constant])
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlErrName"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlCVErrorType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The parent prefix excel.xlcverror plus .xlerrname; the suffix is the Name
            ' lower-cased.
            Return "excel.xlcverror.xlerrname"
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlCVErrorType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Every parameterless access yields an IntegerType result holding 2029.
            Dim type = IntegerType.Result(2029)
            accessor.result = type

            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Constant member of XlCVError named xlErrNA; only its Name, Id and returned number differ from
''' the other xlErr* resolvers.
''' </summary>
<Export(GetType(IElementResolver))> Public Class xlErrNAResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action1 = New action_noparam(ResolverActionAttributes.[Constant])
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlErrNA"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlCVErrorType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The mixed-case Name xlErrNA lower-cases to the suffix xlerrna after the parent
            ' prefix.
            Return "excel.xlcverror.xlerrna"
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlCVErrorType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Every parameterless access yields an IntegerType result holding 2042.
            Dim type = IntegerType.Result(2042)
            accessor.result = type

            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Constant member of XlCVError named xlErrNull, built like the other xlErr* resolvers.
''' </summary>
<Export(GetType(IElementResolver))> Public Class xlErrNullResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action1 = New action_noparam(ResolverActionAttributes.[Constant])
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlErrNull"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlCVErrorType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Ends in xlerrnull, the lower-cased Name after the parent prefix excel.xlcverror.
            Return "excel.xlcverror.xlerrnull"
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlCVErrorType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Every parameterless access yields an IntegerType result holding 2000, the smallest
            ' of the XlCVError member values in this file.
            Dim type = IntegerType.Result(2000)
            accessor.result = type

            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Constant member of XlCVError named xlErrNum; it differs from its siblings only in Name, Id and
''' literal.
''' </summary>
<Export(GetType(IElementResolver))> Public Class xlErrNumResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action1 = New action_noparam(ResolverActionAttributes.[Constant])
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlErrNum"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlCVErrorType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The parent prefix excel.xlcverror plus .xlerrnum.
            Return "excel.xlcverror.xlerrnum"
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlCVErrorType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Every parameterless access yields an IntegerType result holding 2036.
            Dim type = IntegerType.Result(2036)
            accessor.result = type

            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Constant member of XlCVError named xlErrRef, built like the other xlErr* resolvers.
''' </summary>
<Export(GetType(IElementResolver))> Public Class xlErrRefResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action1 = New action_noparam(ResolverActionAttributes.[Constant])
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlErrRef"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlCVErrorType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The parent prefix excel.xlcverror plus .xlerrref.
            Return "excel.xlcverror.xlerrref"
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlCVErrorType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Every parameterless access yields an IntegerType result holding 2023.
            Dim type = IntegerType.Result(2023)
            accessor.result = type

            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Constant member of XlCVError named xlErrValue, the last XlCVError member in this file.
''' </summary>
<Export(GetType(IElementResolver))> Public Class xlErrValueResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action1 = New action_noparam(ResolverActionAttributes.[Constant])
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlErrValue"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlCVErrorType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The parent prefix excel.xlcverror plus .xlerrvalue.
            Return "excel.xlcverror.xlerrvalue"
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlCVErrorType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Every parameterless access yields an IntegerType result holding 2015.
            Dim type = IntegerType.Result(2015)
            accessor.result = type

            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Resolver for the XlDataLabelPosition enumeration type. It has the same shape as
''' XlCVErrorResolver: subject ExcelType.Id, result its own type id, and an action that returns a
''' value-free Result. The xlLabelPosition* resolvers that follow hang under it.
''' </summary>
<Export(GetType(IElementResolver))> Public Class XlDataLabelPositionResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' No attributes, as for XlCVErrorResolver, because this resolver yields a type rather than
        ' a fixed value.
        Dim action1 = New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlDataLabelPosition"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Every xlLabelPosition* resolver in this file returns this id from SubjectTypeIds, so
            ' it must stay equal to ExcelXlDataLabelPositionType.Id for them to attach here.
            Return ExcelXlDataLabelPositionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Same root subject as XlCVErrorResolver, making both enumerations siblings under
            ' ExcelType.
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Prefix for the member ids, as in excel.xldatalabelposition.xllabelpositionabove.
            Return "excel.xldatalabelposition"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xldatalabelposition"
        End Get
    End Property


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject ExcelType.Id and result ExcelXlDataLabelPositionType.Id, matching this
            ' class's SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlDataLabelPositionType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Only TypeId is set on the new Result, so the outcome names the enumeration type and
            ' holds no number.
            Dim type As New Result()
            type.TypeId = ExcelXlDataLabelPositionType.Id
            accessor.result = type

            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Constant member of XlDataLabelPosition named xlLabelPositionAbove. Its subject is the
''' enumeration's type id and its result is an integer.
''' </summary>
<Export(GetType(IElementResolver))> Public Class xlLabelPositionAboveResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action1 = New action_noparam(ResolverActionAttributes.[Constant])
        ' Constant, because Execute returns the same number on every call.
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlLabelPositionAbove"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Links this member to XlDataLabelPositionResolver, whose result type id is the same
            ' value.
            Return ExcelXlDataLabelPositionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The parent prefix excel.xldatalabelposition plus the lower-cased Name,
            ' xllabelpositionabove.
            Return "excel.xldatalabelposition.xllabelpositionabove"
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject ExcelXlDataLabelPositionType.Id and result IntegerType.Id, the same pair as
            ' this class's SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlDataLabelPositionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Zero here is a real constant value, not a missing result: the accessor is still
            ' marked resolved and holds an IntegerType result of 0.
            Dim type = IntegerType.Result(0)
            accessor.result = type

            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Constant member of XlDataLabelPosition named xlLabelPositionBelow, built like
''' xlLabelPositionAboveResolver.
''' </summary>
<Export(GetType(IElementResolver))> Public Class xlLabelPositionBelowResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action1 = New action_noparam(ResolverActionAttributes.[Constant])
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlLabelPositionBelow"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlDataLabelPositionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The parent prefix plus .xllabelpositionbelow.
            Return "excel.xldatalabelposition.xllabelpositionbelow"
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlDataLabelPositionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Every parameterless access yields an IntegerType result holding 1.
            Dim type = IntegerType.Result(1)
            accessor.result = type

            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Constant member of XlDataLabelPosition named xlLabelPositionBestFit; only Name, Id and literal
''' differ from its siblings.
''' </summary>
<Export(GetType(IElementResolver))> Public Class xlLabelPositionBestFitResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action1 = New action_noparam(ResolverActionAttributes.[Constant])
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlLabelPositionBestFit"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlDataLabelPositionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The Name xlLabelPositionBestFit lower-cases to the suffix xllabelpositionbestfit.
            Return "excel.xldatalabelposition.xllabelpositionbestfit"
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlDataLabelPositionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Every parameterless access yields an IntegerType result holding 5.
            Dim type = IntegerType.Result(5)
            accessor.result = type

            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Constant member of XlDataLabelPosition named xlLabelPositionCenter.
''' </summary>
<Export(GetType(IElementResolver))> Public Class xlLabelPositionCenterResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action1 = New action_noparam(ResolverActionAttributes.[Constant])
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlLabelPositionCenter"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlDataLabelPositionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The parent prefix plus .xllabelpositioncenter.
            Return "excel.xldatalabelposition.xllabelpositioncenter"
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlDataLabelPositionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The only negative literal in this file. IntegerType.Result receives -4108 unchanged,
            ' so any code that assumes these constants are non-negative or small would mishandle
            ' it.
            Dim type = IntegerType.Result(-4108)
            accessor.result = type

            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Constant member of XlDataLabelPosition named xlLabelPositionCustom.
''' </summary>
<Export(GetType(IElementResolver))> Public Class xlLabelPositionCustomResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action1 = New action_noparam(ResolverActionAttributes.[Constant])
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlLabelPositionCustom"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlDataLabelPositionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The parent prefix plus .xllabelpositioncustom.
            Return "excel.xldatalabelposition.xllabelpositioncustom"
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlDataLabelPositionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Every parameterless access yields an IntegerType result holding 7.
            Dim type = IntegerType.Result(7)
            accessor.result = type

            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Constant member of XlDataLabelPosition named xlLabelPositionInsideBase.
''' </summary>
<Export(GetType(IElementResolver))> Public Class xlLabelPositionInsideBaseResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action1 = New action_noparam(ResolverActionAttributes.[Constant])
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlLabelPositionInsideBase"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlDataLabelPositionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The parent prefix plus .xllabelpositioninsidebase.
            Return "excel.xldatalabelposition.xllabelpositioninsidebase"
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlDataLabelPositionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Every parameterless access yields an IntegerType result holding 4.
            Dim type = IntegerType.Result(4)
            accessor.result = type

            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Constant member of XlDataLabelPosition named xlLabelPositionInsideEnd, the last resolver in this
''' file.
''' </summary>
<Export(GetType(IElementResolver))> Public Class xlLabelPositionInsideEndResolver
    Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action1 = New action_noparam(ResolverActionAttributes.[Constant])
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlLabelPositionInsideEnd"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlDataLabelPositionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The parent prefix plus .xllabelpositioninsideend.
            Return "excel.xldatalabelposition.xllabelpositioninsideend"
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlDataLabelPositionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Every parameterless access yields an IntegerType result holding 3. Within this group
            ' the literals 0, 1, 5, -4108, 7, 4 and 3 are distinct, so each name maps to its own
            ' number.
            Dim type = IntegerType.Result(3)
            accessor.result = type

            accessor.resolved = True
            ' As in every action here, the stored result is what is returned, so callers may read
            ' it from either place.
            Return accessor.result
        End Function

    End Class

End Class
