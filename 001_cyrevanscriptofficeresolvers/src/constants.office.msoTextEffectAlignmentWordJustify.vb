' Makes the name msoTextEffectAlignmentWordJustify resolve to the fixed integer 5 for scripts
' working with the msoTextEffectAlignment subtype. The class is exported through MEF as an
' IElementResolver. During InitializeMetadata it adds one parameterless action to the inherited
' _actions list. When the engine picks that action, CanHandle checks that no parameters were
' given, and Execute writes the value into the ElementAccessor, flags it resolved and hands back
' the same result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' <para>Represents the custom subtype msoTextEffectAlignment.</para>
''' <see cref="OfficeMsoTextEffectAlignmentType"/>
''' </summary>
<[Export](GetType(IElementResolver))>
Public Class msoTextEffectAlignmentWordJustifyResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Default initialization method. Will load Actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Constant resolvers pass Undefined, unlike the subtype resolvers, which pass None.
        Dim actionnoparam1 As New action_noparam(ResolverActionAttributes.Undefined)
        Me._actions.Add(actionnoparam1)
    End Sub

    ''' <summary>
    ''' Returns the name of this ElementResolver.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoTextEffectAlignmentWordJustify"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoTextEffectAlignmentType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The dotted id is the enum-type path plus the lower-cased constant name. It differs
            ' from the StretchJustify sibling only in its last segment.
            Return "office.msotexteffectalignment.msotexteffectalignmentwordjustify"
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
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The arguments run in the order subject, then result: the alignment subtype goes in
            ' and an integer comes out, matching the class properties.
            MyBase.New("noparam", attributes, OfficeMsoTextEffectAlignmentType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A call with any argument fails this check, and the action is not used.
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value 5 is wrapped by IntegerType.Result, and that one object is both stored on
            ' the accessor and returned.
            accessor.result = IntegerType.Result(5)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
