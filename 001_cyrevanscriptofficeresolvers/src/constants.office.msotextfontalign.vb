' Publishes the msoTextFontAlign values to the script engine through seven MEF-exported
' IElementResolver classes. Six are constant resolvers, each yielding a fixed integer: Auto 0,
' Baseline 3, Bottom 4, Center 2, Mixed -2 and Top 1. The seventh, MsoTextFontAlignResolver,
' yields the subtype itself. Every class registers one parameterless action in InitializeMetadata
' and resolves by writing into the ElementAccessor, setting resolved and returning the result. The
' type ids chain together: the type resolver takes OfficeType and produces
' OfficeMsoTextFontAlignType. That subtype is the subject each constant declares, and each
' constant produces IntegerType.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' <para>Represents the custom subtype msoTextFontAlign.</para>
''' <see cref="OfficeMsoTextFontAlignType"/>
''' </summary>
<[Export](GetType(IElementResolver))>
Public Class msoFontAlignAutoResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Default initialization method. Will load Actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Constant resolvers pass Undefined, whereas MsoTextFontAlignResolver at the end of this
        ' file passes None.
        Dim actionnoparam1 As New action_noparam(ResolverActionAttributes.Undefined)
        Me._actions.Add(actionnoparam1)
    End Sub

    ''' <summary>
    ''' Returns the name of this ElementResolver.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoFontAlignAuto"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoTextFontAlignType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id begins with "office.msotextfontalign", the same string
            ' MsoTextFontAlignResolver.Id returns, followed by the lower-cased constant name.
            Return "office.msotextfontalign.msofontalignauto"
        End Get
    End Property

    ''' <summary>
    ''' TypeId forwards to the shared Id, so the instance and static lookups always give the same
    ''' string.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' All six constants in this file share the image key "constant"; only the type resolver uses
    ''' its own key.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Class action_noparam
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The arguments run in the order subject, then result: OfficeMsoTextFontAlignType goes
            ' in and IntegerType comes out, matching SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, OfficeMsoTextFontAlignType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a bare reference is accepted. msoFontAlignAuto written with any argument makes
            ' CanHandle return False.
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value is 0. IntegerType.Result wraps it, and the same object is stored on the
            ' accessor and returned to the caller.
            accessor.result = IntegerType.Result(0)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' <para>Represents the custom subtype msoTextFontAlign.</para>
''' <see cref="OfficeMsoTextFontAlignType"/>
''' </summary>
<[Export](GetType(IElementResolver))>
Public Class msoFontAlignBaselineResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Default initialization method. Will load Actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' This is the same single Undefined action as every other constant in this file.
        Dim actionnoparam1 As New action_noparam(ResolverActionAttributes.Undefined)
        Me._actions.Add(actionnoparam1)
    End Sub

    ''' <summary>
    ''' Returns the name of this ElementResolver.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoFontAlignBaseline"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoTextFontAlignType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The subtype prefix plus "msofontalignbaseline" keeps this id unique among the
            ' siblings.
            Return "office.msotextfontalign.msofontalignbaseline"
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
            ' The subject and result ids match this class's SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoTextFontAlignType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' This yields 3. A script that reads msoFontAlignBaseline gets exactly this integer,
            ' so changing it changes every script result that uses it.
            accessor.result = IntegerType.Result(3)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' <para>Represents the custom subtype msoTextFontAlign.</para>
''' <see cref="OfficeMsoTextFontAlignType"/>
''' </summary>
<[Export](GetType(IElementResolver))>
Public Class msoFontAlignBottomResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Default initialization method. Will load Actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim actionnoparam1 As New action_noparam(ResolverActionAttributes.Undefined)
        Me._actions.Add(actionnoparam1)
    End Sub

    ''' <summary>
    ''' Returns the name of this ElementResolver.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoFontAlignBottom"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoTextFontAlignType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Only the final segment distinguishes this id from the other font-align constants.
            Return "office.msotextfontalign.msofontalignbottom"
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
            MyBase.New("noparam", attributes, OfficeMsoTextFontAlignType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any parameter disqualifies the action.
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' This yields 4, the largest value among the constants in this file.
            accessor.result = IntegerType.Result(4)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' <para>Represents the custom subtype msoTextFontAlign.</para>
''' <see cref="OfficeMsoTextFontAlignType"/>
''' </summary>
<[Export](GetType(IElementResolver))>
Public Class msoFontAlignCenterResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Default initialization method. Will load Actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim actionnoparam1 As New action_noparam(ResolverActionAttributes.Undefined)
        Me._actions.Add(actionnoparam1)
    End Sub

    ''' <summary>
    ''' Returns the name of this ElementResolver.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoFontAlignCenter"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoTextFontAlignType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id follows the same prefix-plus-lower-cased-name scheme as the other constants.
            Return "office.msotextfontalign.msofontaligncenter"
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
            MyBase.New("noparam", attributes, OfficeMsoTextFontAlignType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' This yields 2. Apart from this value, its name and its Id, the class is the same as
            ' the other constant resolvers here.
            accessor.result = IntegerType.Result(2)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' <para>Represents the custom subtype msoTextFontAlign.</para>
''' <see cref="OfficeMsoTextFontAlignType"/>
''' </summary>
<[Export](GetType(IElementResolver))>
Public Class msoFontAlignMixedResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Default initialization method. Will load Actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim actionnoparam1 As New action_noparam(ResolverActionAttributes.Undefined)
        Me._actions.Add(actionnoparam1)
    End Sub

    ''' <summary>
    ''' Returns the name of this ElementResolver.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoFontAlignMixed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoTextFontAlignType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id is built the same way as its siblings'.
            Return "office.msotextfontalign.msofontalignmixed"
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
            MyBase.New("noparam", attributes, OfficeMsoTextFontAlignType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' This yields -2, the only negative value in this file. It is passed to
            ' IntegerType.Result like any other integer.
            accessor.result = IntegerType.Result(-2)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' <para>Represents the custom subtype msoTextFontAlign.</para>
''' <see cref="OfficeMsoTextFontAlignType"/>
''' </summary>
<[Export](GetType(IElementResolver))>
Public Class msoFontAlignTopResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Default initialization method. Will load Actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim actionnoparam1 As New action_noparam(ResolverActionAttributes.Undefined)
        Me._actions.Add(actionnoparam1)
    End Sub

    ''' <summary>
    ''' Returns the name of this ElementResolver.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoFontAlignTop"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoTextFontAlignType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id is the subtype prefix plus "msofontaligntop".
            Return "office.msotextfontalign.msofontaligntop"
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
            MyBase.New("noparam", attributes, OfficeMsoTextFontAlignType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' This yields 1. The result is placed on the accessor before resolved is set.
            accessor.result = IntegerType.Result(1)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' <para>Represents the custom subtype MsoTextFontAlign.</para>
''' <see cref="OfficeMsoTextFontAlignType"/>
''' </summary>
<[Export](GetType(IElementResolver))>
Public Class MsoTextFontAlignResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Default initialization method. Will load Actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' This resolver passes None rather than the Undefined used by the constant resolvers
        ' above.
        Dim actionnoparam1 As New action_noparam(ResolverActionAttributes.None)
        Me._actions.Add(actionnoparam1)
    End Sub

    ''' <summary>
    ''' Returns the name of this ElementResolver.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoTextFontAlign"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result and subject sit one level up from the constants: this resolver consumes
            ' OfficeType and produces the subtype that the constants consume.
            Return OfficeMsoTextFontAlignType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' This string is the prefix of every constant's Id in this file.
            Return "office.msotextfontalign"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' This resolver uses its own image key instead of "constant".
            Return "msotextfontalign"
        End Get
    End Property

    Class action_noparam
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is OfficeType and the result is OfficeMsoTextFontAlignType, the reverse
            ' pairing of what the constants declare.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoTextFontAlignType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' A fresh Result is built on each call with only TypeId set, so the outcome names the
            ' subtype rather than carrying a value.
            Dim typeResult As New Result()
            typeResult.TypeId = OfficeMsoTextFontAlignType.Id
            accessor.result = typeResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
