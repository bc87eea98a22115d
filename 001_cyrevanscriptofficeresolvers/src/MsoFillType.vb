' Defines four constant elements whose subject is the MsoFillType type, each exported to MEF as an
' IElementResolver. With no arguments they resolve to fixed integers: msoFillMixed -2,
' msoFillPatterned 2, msoFillGradient 3 and msoFillBackground 5. Every resolver registers one
' action flagged IsStatic and IsPure in InitializeMetadata. The action's CanHandle admits only
' parameterless accessors, and its Execute stores a new integer Result on the accessor, sets
' resolved and returns the stored value.
Imports System.ComponentModel.Composition
Imports System.ComponentModel.Composition.Hosting
Imports cyrevan.script.common

''' <summary>
''' Exported under the IElementResolver contract so MEF composition gathers it with the other
''' resolvers.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoFillBackgroundResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers exactly one action, with IsStatic and IsPure both set through a bitwise Or of the
    ''' two flags.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim a1 As New action_noparam(ResolverActionAttributes.IsStatic Or ResolverActionAttributes.IsPure)
        _actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoFillBackground"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Every resolver here takes the MsoFillType type as subject and returns an integer; the
    ''' action's base constructor repeats both ids, so a change to one must be made to the other.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFillTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' The id is the subject prefix office.msofilltype, a dot and the lower-cased element name;
    ''' TypeId returns this shared value, so each class keeps a single copy of the string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msofilltype.msofillbackground"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Nested action named noparam; the subject and result ids given to its base constructor mirror
    ''' SubjectTypeIds and ResultTypeIds above.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoFillTypeType.Id,
                    cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' An accessor with any parameter gets False; only a parameterless one gets True, and
        ''' Execute does not test this again.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext,
            accessor As ElementAccessor) As Boolean
            If Not accessor.Has0Params Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext,
            accessor As ElementAccessor) As Object

            ' Yields 5, the largest of the four fill constants; a new Result is created per call
            ' and written to the accessor before resolved is set to True.
            Dim o As Result = cyrevan.script.common.IntegerType.Result(5)
            accessor.result = o
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class

''' <summary>
''' Follows the msoFillBackgroundResolver layout with its own name, id and value.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoFillGradientResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim a1 As New action_noparam(ResolverActionAttributes.IsStatic Or ResolverActionAttributes.IsPure)
        _actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoFillGradient"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFillTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msofilltype.msofillgradient"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoFillTypeType.Id,
                    cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext,
            accessor As ElementAccessor) As Boolean
            If Not accessor.Has0Params Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext,
            accessor As ElementAccessor) As Object

            ' Yields 3, which sits between msoFillPatterned at 2 and msoFillBackground at 5.
            Dim o As Result = cyrevan.script.common.IntegerType.Result(3)
            accessor.result = o
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class

''' <summary>
''' Constant resolver of the same shape, notable only for its value being negative.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoFillMixedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim a1 As New action_noparam(ResolverActionAttributes.IsStatic Or ResolverActionAttributes.IsPure)
        _actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoFillMixed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFillTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msofilltype.msofillmixed"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoFillTypeType.Id,
                    cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext,
            accessor As ElementAccessor) As Boolean
            If Not accessor.Has0Params Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext,
            accessor As ElementAccessor) As Object

            ' The only negative value among the fill constants; -2 goes to IntegerType.Result the
            ' same way as the positive values, with no separate handling.
            Dim o As Result = cyrevan.script.common.IntegerType.Result(-2)
            accessor.result = o
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class

''' <summary>
''' Same structure again, with the MsoFillType subject and an integer result.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoFillPatternedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim a1 As New action_noparam(ResolverActionAttributes.IsStatic Or ResolverActionAttributes.IsPure)
        _actions.Add(a1)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoFillPatterned"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFillTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msofilltype.msofillpatterned"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoFillTypeType.Id,
                    cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext,
            accessor As ElementAccessor) As Boolean
            If Not accessor.Has0Params Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext,
            accessor As ElementAccessor) As Object

            ' Yields 2; the full set here is msoFillMixed -2, msoFillPatterned 2, msoFillGradient
            ' 3 and msoFillBackground 5, with no value repeated.
            Dim o As Result = cyrevan.script.common.IntegerType.Result(2)
            accessor.result = o
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
