' Stand-in for the script engine's API (namespace cyrevan.script.common), which is not in this
' repository: only the members that the two plug-ins call.
Imports System.Collections
Imports System.Collections.Generic
Imports System.Globalization

Namespace cyrevan.script.common

    Public Interface IElementResolver
        ReadOnly Property Name As String
        ReadOnly Property SubjectTypeIds As String
        ReadOnly Property ResultTypeIds As String
        ReadOnly Property TypeId As String
        ReadOnly Property ImageKeys As String
        ReadOnly Property Actions As IList(Of IElementResolverAction)
    End Interface

    Public MustInherit Class AbstractElementResolver
        Implements IElementResolver

        Protected _actions As New List(Of IElementResolverAction)
        Private _initialized As Boolean

        Protected Overridable Sub InitializeMetadata()
        End Sub

        Public MustOverride ReadOnly Property Name As String Implements IElementResolver.Name
        Public MustOverride ReadOnly Property SubjectTypeIds As String Implements IElementResolver.SubjectTypeIds
        Public MustOverride ReadOnly Property ResultTypeIds As String Implements IElementResolver.ResultTypeIds
        Public MustOverride ReadOnly Property TypeId As String Implements IElementResolver.TypeId
        Public MustOverride ReadOnly Property ImageKeys As String Implements IElementResolver.ImageKeys

        ''' <summary>The actions, after InitializeMetadata has run once.</summary>
        Public ReadOnly Property Actions As IList(Of IElementResolverAction) Implements IElementResolver.Actions
            Get
                If Not _initialized Then
                    _initialized = True
                    InitializeMetadata()
                End If
                Return _actions
            End Get
        End Property
    End Class

    Public Interface IElementResolverAction
        Function Add(p As IElementResolverParameter) As IElementResolverAction
        Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
        Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
    End Interface

    Public MustInherit Class ElementResolverAction
        Implements IElementResolverAction, IEnumerable(Of IElementResolverParameter)

        Private ReadOnly _parameters As New List(Of IElementResolverParameter)

        Public Sub New(name As String, attributes As ResolverActionAttributes, subjectTypeId As String, resultTypeId As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String

        Public Function Add(p As IElementResolverParameter) As IElementResolverAction Implements IElementResolverAction.Add
            _parameters.Add(p)
            Return Me
        End Function

        Public Function ToImmutable() As IElementResolverAction
            Return Me
        End Function

        Public MustOverride Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean Implements IElementResolverAction.CanHandle
        Public MustOverride Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object Implements IElementResolverAction.Execute

        Public Function GetEnumerator() As IEnumerator(Of IElementResolverParameter) Implements IEnumerable(Of IElementResolverParameter).GetEnumerator
            Return _parameters.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _parameters.GetEnumerator()
        End Function
    End Class

    Public Interface IElementResolverParameter
    End Interface

    Public Class ElementResolverParameter
        Implements IElementResolverParameter

        Public Sub New(name As String, typeId As String, Optional isOptional As Boolean = False)
        End Sub
    End Class

    ''' <summary>Action attributes the files name; the stand-in engine does not act on them.</summary>
    <Flags>
    Public Enum ResolverActionAttributes As Long
        None = 0
        [ActionNoParamResolver] = 1
        [ALL] = 2
        [ATTRIBUTE_DEFAULT] = 3
        [ATTRIBUTE_HIDDEN] = 4
        [Base] = 5
        [BestMatch] = 6
        [ByRef] = 7
        [CACHEABLE] = 8
        [CacheResult] = 9
        [CanAssignValue] = 10
        [CanHaveValue] = 11
        [CARD_POPULATED] = 12
        [Compiled] = 13
        [Const] = 14
        [Constant] = 15
        [ConstantAttributes] = 16
        [ConstantMask] = 17
        [ConstantResult] = 18
        [Constants] = 19
        [Convertaion] = 20
        [DebugEnabled] = 21
        [Default] = 22
        [DefaultAuto] = 23
        [DefaultExecute] = 24
        [DefaultGet] = 25
        [DefaultIsConstant] = 26
        [DefaultMember] = 27
        [DEFAULT_CONST] = 28
        [Dynamic] = 29
        [ENABLED] = 30
        [EnumConstant] = 31
        [Enumeration] = 32
        [eval] = 33
        [ExcelCalculated] = 34
        [Execute] = 35
        [Export] = 36
        [FactoryProperty] = 37
        [FixedResult] = 38
        [Function] = 39
        [Functional] = 40
        [FunctionConstantStatic] = 41
        [GeneralPurpose] = 42
        [GET] = 43
        [Getable] = 44
        [GetProperty] = 45
        [Getter] = 46
        [HasNoParam] = 47
        [HasNoParams] = 48
        [HasResult] = 49
        [Hidden] = 50
        [HiddenFromUserCompletion] = 51
        [Hide] = 52
        [hideOnIde] = 53
        [IgnoreTrailingParams] = 54
        [ImageKey] = 55
        [Immutable] = 56
        [InstanceProperty] = 57
        [IntellisenseHidden] = 58
        [IsConstant] = 59
        [IsConstantMember] = 60
        [IsConstants] = 61
        [IsDefaultAction] = 62
        [IsEnumeration] = 63
        [Isolated] = 64
        [IsProperty] = 65
        [IsPure] = 66
        [IsStatic] = 67
        [IsVirtual] = 68
        [Iterator] = 69
        [Lcase] = 70
        [Local] = 71
        [Member] = 72
        [Method] = 73
        [Modifier] = 74
        [NeedExpand] = 75
        [NoAttributes] = 76
        [NOCACHERESULT] = 77
        [NoInitialDot] = 78
        [NoIntellisense] = 79
        [NonStaticMember] = 80
        [noparam] = 81
        [Normal] = 82
        [Nothing] = 83
        [NotStatic] = 84
        [NoVerb] = 85
        [Nullary] = 86
        [only0param] = 87
        [ONLY_GET] = 88
        [OrderAsGiven] = 89
        [Parameterless] = 90
        [Private] = 91
        [Promoted] = 92
        [PROPERTY] = 93
        [Propertyget] = 94
        [Property_V_G] = 95
        [Public] = 96
        [Publish] = 97
        [Queriable] = 98
        [Readonly] = 99
        [ReadWrite] = 100
        [ready] = 101
        [READ_ONLY] = 102
        [RelativeOnly] = 103
        [ResolvedSubject] = 104
        [ResultValue] = 105
        [Retrievable] = 106
        [ReturnsNewData] = 107
        [ReturnsNewMember] = 108
        [ReturnsResult] = 109
        [ro_fn] = 110
        [serializable] = 111
        [Server] = 112
        [Session] = 113
        [setter] = 114
        [ShowInIntellisense] = 115
        [SingleSelect] = 116
        [Static] = 117
        [StaticMember] = 118
        [StaticProperty] = 119
        [static_access_only] = 120
        [T0] = 121
        [Terminal] = 122
        [Top] = 123
        [Tree] = 124
        [UI] = 125
        [Undefined] = 126
        [Unspecified] = 127
        [UseCacheByParams] = 128
        [Value] = 129
        [ValueResolver] = 130
        [VisibleInObjectMenu] = 131
        [VOID] = 132
        [WellKnown] = 133
        [_constant] = 134
        [_none] = 135
    End Enum

    Public Class ResolverAction
        Public Enum Attributes
            None = 0
            ParamOptional = 1
        End Enum
    End Class

    Public Class Scope
    End Class

    Public Class ElementContext
    End Class

    ''' <summary>One element of a chain, as the engine hands it to the actions.</summary>
    Public Class ElementAccessor
        Public prev As ElementAccessor
        Public result As Result
        Public resolved As Boolean
        Public Property IsFirst As Boolean
        Public Property isSettingValue As Boolean
        Public value As Result
        Public param1, param2, param3, param4, param5, param6, param7, param8, param9, param10,
               param11, param12, param13, param14, param15, param16, param17, param18, param19, param20,
               param21, param22, param23, param24, param25, param26, param27, param28, param29, param30,
               param31 As Object
        ''' <summary>The number of arguments written.</summary>
        Friend ParamCount As Integer

        Public ReadOnly Property Has0Params As Boolean
            Get
                Return ParamCount = 0
            End Get
        End Property
        Public ReadOnly Property Has1Params As Boolean
            Get
                Return ParamCount = 1
            End Get
        End Property
        Public ReadOnly Property Has2Params As Boolean
            Get
                Return ParamCount = 2
            End Get
        End Property
        Public ReadOnly Property Has3Params As Boolean
            Get
                Return ParamCount = 3
            End Get
        End Property
        Public ReadOnly Property Has4Params As Boolean
            Get
                Return ParamCount = 4
            End Get
        End Property
        Public ReadOnly Property Has5Params As Boolean
            Get
                Return ParamCount = 5
            End Get
        End Property
        Public ReadOnly Property Has6Params As Boolean
            Get
                Return ParamCount = 6
            End Get
        End Property
        Public ReadOnly Property Has7Params As Boolean
            Get
                Return ParamCount = 7
            End Get
        End Property
        Public ReadOnly Property Has8Params As Boolean
            Get
                Return ParamCount = 8
            End Get
        End Property
        Public ReadOnly Property Has9Params As Boolean
            Get
                Return ParamCount = 9
            End Get
        End Property
        Public ReadOnly Property Has10Params As Boolean
            Get
                Return ParamCount = 10
            End Get
        End Property
        Public ReadOnly Property Has11Params As Boolean
            Get
                Return ParamCount = 11
            End Get
        End Property
        Public ReadOnly Property Has12Params As Boolean
            Get
                Return ParamCount = 12
            End Get
        End Property
        Public ReadOnly Property Has13Params As Boolean
            Get
                Return ParamCount = 13
            End Get
        End Property
        Public ReadOnly Property Has14Params As Boolean
            Get
                Return ParamCount = 14
            End Get
        End Property
        Public ReadOnly Property Has15Params As Boolean
            Get
                Return ParamCount = 15
            End Get
        End Property
        Public ReadOnly Property Has16Params As Boolean
            Get
                Return ParamCount = 16
            End Get
        End Property
        Public ReadOnly Property Has17Params As Boolean
            Get
                Return ParamCount = 17
            End Get
        End Property
        Public ReadOnly Property Has18Params As Boolean
            Get
                Return ParamCount = 18
            End Get
        End Property
        Public ReadOnly Property Has19Params As Boolean
            Get
                Return ParamCount = 19
            End Get
        End Property
        Public ReadOnly Property Has20Params As Boolean
            Get
                Return ParamCount = 20
            End Get
        End Property
        Public ReadOnly Property Has21Params As Boolean
            Get
                Return ParamCount = 21
            End Get
        End Property
        Public ReadOnly Property Has22Params As Boolean
            Get
                Return ParamCount = 22
            End Get
        End Property
        Public ReadOnly Property Has23Params As Boolean
            Get
                Return ParamCount = 23
            End Get
        End Property
        Public ReadOnly Property Has24Params As Boolean
            Get
                Return ParamCount = 24
            End Get
        End Property
        Public ReadOnly Property Has25Params As Boolean
            Get
                Return ParamCount = 25
            End Get
        End Property
        Public ReadOnly Property Has26Params As Boolean
            Get
                Return ParamCount = 26
            End Get
        End Property
        Public ReadOnly Property Has27Params As Boolean
            Get
                Return ParamCount = 27
            End Get
        End Property
        Public ReadOnly Property Has28Params As Boolean
            Get
                Return ParamCount = 28
            End Get
        End Property
        Public ReadOnly Property Has29Params As Boolean
            Get
                Return ParamCount = 29
            End Get
        End Property
        Public ReadOnly Property Has30Params As Boolean
            Get
                Return ParamCount = 30
            End Get
        End Property
        Public ReadOnly Property Has31Params As Boolean
            Get
                Return ParamCount = 31
            End Get
        End Property
    End Class

    Public Class Result
        Private _strVal As String

        Public Sub New()
        End Sub

        Public Sub New(obj As Object)
            Me.Obj = obj
        End Sub

        Public Sub New(typeId As String, obj As Object)
            Me.TypeId = typeId
            Me.Obj = obj
        End Sub

        Public Property Obj As Object
        Public Property TypeId As String

        ''' <summary>The value as written in the script (quotes kept), else the object as text.</summary>
        Public Property StrVal As String
            Get
                If _strVal IsNot Nothing Then Return _strVal
                If Obj Is Nothing Then Return Nothing
                Return Convert.ToString(Obj, CultureInfo.InvariantCulture)
            End Get
            Friend Set(value As String)
                _strVal = value
            End Set
        End Property

        Public ReadOnly Property AnyVal As Object
            Get
                Return Obj
            End Get
        End Property

        Public ReadOnly Property BooleanVal As Boolean
            Get
                Try
                    Return Convert.ToBoolean(Obj, CultureInfo.InvariantCulture)
                Catch
                    Return False
                End Try
            End Get
        End Property

        Public ReadOnly Property IntegerVal As Integer
            Get
                Try
                    Return Convert.ToInt32(Obj, CultureInfo.InvariantCulture)
                Catch
                    Return 0
                End Try
            End Get
        End Property

        Public ReadOnly Property DoubleVal As Double
            Get
                Try
                    Return Convert.ToDouble(Obj, CultureInfo.InvariantCulture)
                Catch
                    Return 0
                End Try
            End Get
        End Property

        ''' <summary>A result with no object.</summary>
        Public Shared ReadOnly Property Null As Result
            Get
                Return New Result(ObjectType.Id, Nothing)
            End Get
        End Property
    End Class

    Public Module ScriptUtils
        ''' <summary>Turns an argument as the engine received it into its value.</summary>
        Public Function ParseAccessorParam(param As Object) As Object
            If TypeOf param Is Result Then Return DirectCast(param, Result).Obj
            Dim s = TryCast(param, String)
            If s Is Nothing Then Return param
            Dim t = s.Trim()
            If t.Length >= 2 AndAlso t.StartsWith("""") AndAlso t.EndsWith("""") Then Return UndoubleQuotes(t)
            If String.Equals(t, "True", StringComparison.OrdinalIgnoreCase) Then Return True
            If String.Equals(t, "False", StringComparison.OrdinalIgnoreCase) Then Return False
            Dim i As Integer
            If Integer.TryParse(t, NumberStyles.Integer, CultureInfo.InvariantCulture, i) Then Return i
            Dim d As Double
            If Double.TryParse(t, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return d
            Return param
        End Function

        ''' <summary>Drops one pair of surrounding double quotes.</summary>
        Public Function UndoubleQuotes(s As String) As String
            If s IsNot Nothing AndAlso s.Length >= 2 AndAlso s.StartsWith("""") AndAlso s.EndsWith("""") Then
                Return s.Substring(1, s.Length - 2)
            End If
            Return s
        End Function
    End Module

    Public Interface IResultType
        ReadOnly Property TypeId As String
        ReadOnly Property Name As String
        ReadOnly Property IsEnumType As Boolean
        ReadOnly Property IsReferenceType As Boolean
        ReadOnly Property SuperTypeId As String
        ReadOnly Property DefaultMember As String
        ReadOnly Property DefaultMemberType As String
        ReadOnly Property GetResourceManager As System.Resources.ResourceManager
        Function IsTypeFor(obj As Object) As Boolean
    End Interface

    Public MustInherit Class AbstractResultType
        Implements IResultType

        Public MustOverride ReadOnly Property TypeId As String Implements IResultType.TypeId
        Public MustOverride ReadOnly Property Name As String Implements IResultType.Name

        Public Overridable ReadOnly Property IsEnumType As Boolean Implements IResultType.IsEnumType
            Get
                Return False
            End Get
        End Property

        Public Overridable ReadOnly Property IsReferenceType As Boolean Implements IResultType.IsReferenceType
            Get
                Return False
            End Get
        End Property

        Public Overridable ReadOnly Property SuperTypeId As String Implements IResultType.SuperTypeId
            Get
                Return Nothing
            End Get
        End Property

        Public Overridable ReadOnly Property DefaultMember As String Implements IResultType.DefaultMember
            Get
                Return Nothing
            End Get
        End Property

        Public Overridable ReadOnly Property DefaultMemberType As String Implements IResultType.DefaultMemberType
            Get
                Return Nothing
            End Get
        End Property

        Public Overridable ReadOnly Property GetResourceManager As System.Resources.ResourceManager Implements IResultType.GetResourceManager
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>A reference type claims an object whose type name is its Name after the first word.</summary>
        Public Overridable Function IsTypeFor(obj As Object) As Boolean Implements IResultType.IsTypeFor
            If Not IsReferenceType OrElse obj Is Nothing OrElse Name Is Nothing Then Return False
            Dim space = Name.IndexOf(" "c)
            Return String.Equals(Microsoft.VisualBasic.Information.TypeName(obj), Name.Substring(space + 1), StringComparison.Ordinal)
        End Function
    End Class

    Public Interface IDSL
        ReadOnly Property Name As String
        ReadOnly Property TypeId As String
        ReadOnly Property GetResourceManager As System.Resources.ResourceManager
    End Interface

    Public MustInherit Class AbstractDSL
        Implements IDSL

        Public MustOverride ReadOnly Property Name As String Implements IDSL.Name
        Public MustOverride ReadOnly Property TypeId As String Implements IDSL.TypeId

        Public Overridable ReadOnly Property GetResourceManager As System.Resources.ResourceManager Implements IDSL.GetResourceManager
            Get
                Return Nothing
            End Get
        End Property
    End Class

    Public Class IntegerType
        Public Shared ReadOnly Property Id As String
            Get
                Return "common.integer"
            End Get
        End Property

        ''' <summary>An enumeration member is held as its integer value.</summary>
        Public Shared Function Result(o As Object) As Result
            If TypeOf o Is [Enum] Then o = Convert.ToInt32(o)
            Return New Result(Id, o)
        End Function
    End Class

    Public Class DoubleType
        Public Shared ReadOnly Property Id As String
            Get
                Return "common.double"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Return New Result(Id, o)
        End Function
    End Class

    Public Class BooleanType
        Public Shared ReadOnly Property Id As String
            Get
                Return "common.boolean"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Return New Result(Id, o)
        End Function
    End Class

    Public Class StringType
        Public Shared ReadOnly Property Id As String
            Get
                Return "common.string"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Return New Result(Id, o)
        End Function
    End Class

    Public Class DateType
        Public Shared ReadOnly Property Id As String
            Get
                Return "common.date"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Return New Result(Id, o)
        End Function
    End Class

    Public Class ObjectType
        Public Shared ReadOnly Property Id As String
            Get
                Return "common.object"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Return New Result(Id, o)
        End Function
    End Class

    Public Class EmptyType
        Public Shared ReadOnly Property Id As String
            Get
                Return "common.empty"
            End Get
        End Property

        Public Shared Function Result() As Result
            Return New Result(Id, Nothing)
        End Function
    End Class

    Public Class EndPointType
        Public Shared ReadOnly Property Id As String
            Get
                Return "common.endpoint"
            End Get
        End Property

        Public Shared Function Result(o As Object) As Result
            Return New Result(Id, o)
        End Function
    End Class

End Namespace
