' Publishes the msoTextOrientation values to the script engine through six MEF-exported
' IElementResolver classes. Five are constant resolvers yielding fixed integers: Downward 3,
' Horizontal 1, HorizontalRotatedFarEast 6, Mixed -2 and Upward 2. The sixth,
' MsoTextOrientationResolver, yields the subtype itself. Each class adds one parameterless action
' in InitializeMetadata. That action's CanHandle admits only calls with no parameters, and its
' Execute stores the result on the accessor, sets resolved and returns it. The subject and result
' ids chain together: OfficeType leads to OfficeMsoTextOrientationType through the type resolver,
' and that subtype leads to IntegerType through each constant.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' <para>Represents the custom subtype msoTextOrientation.</para>
''' <see cref="OfficeMsoTextOrientationType"/>
''' </summary>
<[Export](GetType(IElementResolver))>
Public Class msoTextOrientationDownwardResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Default initialization method. Will load Actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The constant resolvers in this file pass Undefined, and only MsoTextOrientationResolver
        ' passes None.
        Dim actionnoparam1 As New action_noparam(ResolverActionAttributes.Undefined)
        Me._actions.Add(actionnoparam1)
    End Sub

    ''' <summary>
    ''' Returns the name of this ElementResolver.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoTextOrientationDownward"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoTextOrientationType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id begins with "office.msotextorientation", the string
            ' MsoTextOrientationResolver.Id returns, followed by the lower-cased constant name.
            Return "office.msotextorientation.msotextorientationdownward"
        End Get
    End Property

    ''' <summary>
    ''' TypeId returns the static Id, so both lookups agree.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' The constants share the image key "constant", while the type resolver supplies
    ''' "msotextorientation".
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Class action_noparam
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The arguments are subject then result: OfficeMsoTextOrientationType goes in and
            ' IntegerType comes out, mirroring the class properties.
            MyBase.New("noparam", attributes, OfficeMsoTextOrientationType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The action applies only when the reference carries no parameters.
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' This yields 3. IntegerType.Result wraps it, and the same object is kept on the
            ' accessor and returned.
            accessor.result = IntegerType.Result(3)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' <para>Represents the custom subtype msoTextOrientation.</para>
''' <see cref="OfficeMsoTextOrientationType"/>
''' </summary>
<[Export](GetType(IElementResolver))>
Public Class msoTextOrientationHorizontalResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Default initialization method. Will load Actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim actionnoparam1 As New action_noparam(ResolverActionAttributes.Undefined)
        ' This is a single action, constructed the same way as for the other orientation
        ' constants.
        Me._actions.Add(actionnoparam1)
    End Sub

    ''' <summary>
    ''' Returns the name of this ElementResolver.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoTextOrientationHorizontal"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoTextOrientationType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id follows the same subtype-prefix scheme, ending in
            ' "msotextorientationhorizontal".
            Return "office.msotextorientation.msotextorientationhorizontal"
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
            MyBase.New("noparam", attributes, OfficeMsoTextOrientationType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' This yields 1, the smallest positive value among these constants.
            accessor.result = IntegerType.Result(1)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' <para>Represents the custom subtype msoTextOrientation.</para>
''' <see cref="OfficeMsoTextOrientationType"/>
''' </summary>
<[Export](GetType(IElementResolver))>
Public Class msoTextOrientationHorizontalRotatedFarEastResolver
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
            Return "msoTextOrientationHorizontalRotatedFarEast"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoTextOrientationType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' This is the longest id in the file, still the subtype prefix plus the lower-cased
            ' constant name.
            Return "office.msotextorientation.msotextorientationhorizontalrotatedfareast"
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
            MyBase.New("noparam", attributes, OfficeMsoTextOrientationType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A parameter of any kind causes this check to reject the call.
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' This yields 6, the largest value in this file.
            accessor.result = IntegerType.Result(6)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' <para>Represents the custom subtype msoTextOrientation.</para>
''' <see cref="OfficeMsoTextOrientationType"/>
''' </summary>
<[Export](GetType(IElementResolver))>
Public Class msoTextOrientationMixedResolver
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
            Return "msoTextOrientationMixed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoTextOrientationType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id is built the same way as its siblings'.
            Return "office.msotextorientation.msotextorientationmixed"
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
            MyBase.New("noparam", attributes, OfficeMsoTextOrientationType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' This yields -2, the only negative value here, and it is wrapped like any other
            ' integer.
            accessor.result = IntegerType.Result(-2)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' <para>Represents the custom subtype MsoTextOrientation.</para>
''' <see cref="OfficeMsoTextOrientationType"/>
''' </summary>
<[Export](GetType(IElementResolver))>
Public Class MsoTextOrientationResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Default initialization method. Will load Actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' This resolver passes None, unlike the Undefined used by each constant resolver in this
        ' file.
        Dim actionnoparam1 As New action_noparam(ResolverActionAttributes.None)
        Me._actions.Add(actionnoparam1)
    End Sub

    ''' <summary>
    ''' Returns the name of this ElementResolver.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoTextOrientation"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' This resolver produces the subtype that the constants take as their subject, which
            ' links OfficeType to them.
            Return OfficeMsoTextOrientationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' This string is the prefix of every orientation constant's Id.
            Return "office.msotextorientation"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' This resolver has its own image key rather than the shared "constant".
            Return "msotextorientation"
        End Get
    End Property

    Class action_noparam
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is OfficeType and the result is OfficeMsoTextOrientationType, the
            ' reverse of what the constants declare.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoTextOrientationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' A new Result is created on every call with only TypeId set, so the subtype is
            ' returned rather than a number.
            Dim typeResult As New Result()
            typeResult.TypeId = OfficeMsoTextOrientationType.Id
            accessor.result = typeResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' <para>Represents the custom subtype msoTextOrientation.</para>
''' <see cref="OfficeMsoTextOrientationType"/>
''' </summary>
<[Export](GetType(IElementResolver))>
Public Class msoTextOrientationUpwardResolver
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
            Return "msoTextOrientationUpward"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoTextOrientationType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id consists of the subtype prefix followed by "msotextorientationupward".
            Return "office.msotextorientation.msotextorientationupward"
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
            MyBase.New("noparam", attributes, OfficeMsoTextOrientationType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' This yields 2. It is stored on the accessor, flagged resolved and returned.
            accessor.result = IntegerType.Result(2)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
