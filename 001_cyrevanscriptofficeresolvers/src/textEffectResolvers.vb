' Exposes seven script constants under the OfficeMsoPresetTextEffectShapeType subject, each one a
' resolver that yields a fixed integer when its name is used with no arguments. Every class
' carries the MEF Export attribute for IElementResolver, so a composition container that imports
' that contract picks it up without any hand-written registration. InitializeMetadata adds a
' single action_noparam to the inherited _actions list. That action's CanHandle accepts only a
' zero-parameter access, and its Execute wraps the constant with IntegerType.Result and records it
' on the accessor. The classes share no state, and each differs from the others only in Name, Id
' and the number in Execute.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

#Region "MsoPresetTextEffectShapeType resolvers"


''' <summary>
''' Resolver for msoTextEffectShapeSlantDown. The six classes after it repeat it member for member
''' except Name, Id and the integer in Execute, so a new text-effect constant is a copy of this
''' class with those three values changed.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoTextEffectShapeSlantDownResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Adds exactly one action, flagged Static, to the list inherited from AbstractOfficeResolver;
    ''' an access this action refuses finds no other action in this class to fall back on.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Static))
    End Sub

    ''' <summary>
    ''' The script-facing identifier. The last segment of Id is this name in lower case, a pattern
    ''' every class in the file keeps.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoTextEffectShapeSlantDown"
        End Get
    End Property

    ''' <summary>
    ''' Together with SubjectTypeIds, declares the same pair of type ids that action_noparam passes
    ''' to its base constructor (subject first, then result there); the two places are kept equal by
    ''' hand.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Binds the constant to values of the preset text-effect-shape type rather than to the general
    ''' Office type.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetTextEffectShapeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so other code can name this resolver's id without an instance; it is the subject
    ''' prefix office.msopresettexteffectshape followed by the lowercased Name.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msopresettexteffectshape.msotexteffectshapeslantdown"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id so the instance and the class report the same identifier.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' All seven constants in the file report the same image key, constant.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


    ''' <summary>
    ''' Nested inside its resolver, so each class's action_noparam is a separate type even though
    ''' all share one short name.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Arguments go in a fixed order: action name noparam, the attributes from
            ' InitializeMetadata, the subject type id, then the result type id.
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectShapeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' True only when the accessor has no parameters; an access such as
            ' msoTextEffectShapeSlantDown(1) is refused by this action.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value is fixed at 38 and depends on none of resolver, scope, context or accessor
            ' contents.
            Dim result As Result = IntegerType.Result(38)
            ' The result is stored on the accessor and resolved is set before returning, so
            ' whoever reads the accessor afterwards sees the same object that the method returns.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Same structure as the SlantDown resolver, bound to msoTextEffectShapeSlantUp.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoTextEffectShapeSlantUpResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Static))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoTextEffectShapeSlantUp"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetTextEffectShapeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msopresettexteffectshape.msotexteffectshapeslantup"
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


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectShapeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 37, one below SlantDown's 38. The source order of the classes does not
            ' follow their values.
            Dim result As Result = IntegerType.Result(37)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for msoTextEffectShapeStop. Its value 2 is also returned by msoTextureCanvas in
''' textureResolvers.vb; the two resolvers differ in subject type and Id.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoTextEffectShapeStopResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Static))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoTextEffectShapeStop"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetTextEffectShapeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msopresettexteffectshape.msotexteffectshapestop"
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


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectShapeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 2, the smallest of the seven constants under this subject.
            Dim result As Result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for msoTextEffectShapeTriangleDown.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoTextEffectShapeTriangleDownResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Static))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoTextEffectShapeTriangleDown"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetTextEffectShapeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msopresettexteffectshape.msotexteffectshapetriangledown"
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


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectShapeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 4 while TriangleUp returns 3, so this Down/Up pair is ordered the opposite
            ' way from SlantDown 38 and SlantUp 37.
            Dim result As Result = IntegerType.Result(4)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for msoTextEffectShapeTriangleUp; like every class here, it keeps its own action list
''' and shares nothing with the others.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoTextEffectShapeTriangleUpResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Static))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoTextEffectShapeTriangleUp"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetTextEffectShapeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msopresettexteffectshape.msotexteffectshapetriangleup"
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


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectShapeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 3, between Stop's 2 and TriangleDown's 4.
            Dim result As Result = IntegerType.Result(3)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for msoTextEffectShapeWave1; Wave1 and Wave2 return the consecutive values 21 and 22.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoTextEffectShapeWave1Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Static))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoTextEffectShapeWave1"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetTextEffectShapeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msopresettexteffectshape.msotexteffectshapewave1"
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


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectShapeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Value 21 also appears as msoTextureCork under the texture subject; within this file
            ' it is unique.
            Dim result As Result = IntegerType.Result(21)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for msoTextEffectShapeWave2, the last constant in the region.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoTextEffectShapeWave2Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Static))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoTextEffectShapeWave2"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetTextEffectShapeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msopresettexteffectshape.msotexteffectshapewave2"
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


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPresetTextEffectShapeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 22. The seven values in the file are 2, 3, 4, 21, 22, 37 and 38, all
            ' distinct, so no two names under this subject yield the same integer.
            Dim result As Result = IntegerType.Result(22)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


#End Region
