' Provides preset texture constants to scripts in two layers. MsoPresetTextureResolver takes a
' value of the general Office type and returns a Result whose only assigned field is TypeId, set
' to OfficeMsoPresetTextureType.Id. The other eight resolvers declare exactly that type id as
' their subject and each return a fixed integer, so that handle is the subject under which the
' constants sit. Every class is an MEF export of IElementResolver and registers a single
' zero-argument action in InitializeMetadata; the action writes its Result to the accessor and
' marks it resolved. No state is shared between classes.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

#Region "MsoPresetTextureType resolvers"


''' <summary>
''' Resolver for msoPresetTextureMixed. It sits in its own region apart from the named textures and
''' is the only resolver in the file that returns a negative number.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoPresetTextureMixedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Adds one Static action, the same flag the named texture constants use.
        _actions.Add(New action_noparam(ResolverActionAttributes.Static))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoPresetTextureMixed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Subject is the preset texture type, the same id that MsoPresetTextureResolver places
            ' on the Result it returns.
            Return OfficeMsoPresetTextureType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Follows the pattern office.msopresettexture plus the lowercased Name, so it extends
            ' MsoPresetTextureResolver.Id.
            Return "office.msopresettexture.msopresettexturemixed"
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
            MyBase.New("noparam", attributes, OfficeMsoPresetTextureType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero-argument gate; any access that supplies parameters is refused by this action.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns -2, so the integers under this subject are not confined to positive numbers:
            ' the full set in the file is -2, 2, 3, 7, 11, 17, 20 and 21.
            Dim result As Result = IntegerType.Result(-2)
            ' Stored on the accessor and marked resolved before returning, matching every other
            ' action in the document.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


#End Region

#Region "MsoPresetTextureType static resolvers"


''' <summary>
''' Type-level resolver. Unlike the constants, its subject is OfficeType and its result is
''' OfficeMsoPresetTextureType, so its result id is the subject id of all eight constant resolvers
''' in the file.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MsoPresetTextureResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registered with ResolverActionAttributes.None rather than Static. It is the only action
        ' in the document with that flag, which is passed unchanged to the ElementResolverAction
        ' base constructor.
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoPresetTexture"
        End Get
    End Property

    ''' <summary>
    ''' Returns the preset texture type id instead of IntegerType.Id, because what this resolver
    ''' yields is a typed handle, not a number.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoPresetTextureType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The general Office type is the subject, one level above the texture type that the
            ' constants hang from.
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The shortest Id in the file; each texture constant's Id is this string followed by a
            ' dot and its lowercased name, for example office.msopresettexture.msotexturecork.
            Return "office.msopresettexture"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Uses its own image key, msopresettexture, while every constant resolver uses
            ' constant.
            Return "msopresettexture"
        End Get
    End Property


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject OfficeType.Id and result OfficeMsoPresetTextureType.Id, in the same order as
            ' the constant actions and matching this class's SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoPresetTextureType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Same zero-parameter test as the constant actions; MsoPresetTexture with arguments is
            ' refused here.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Builds a Result directly instead of calling IntegerType.Result, and sets nothing on
            ' it but TypeId. That type id is what ties the returned handle to the subject of the
            ' texture constants.
            Dim result As New Result()
            result.TypeId = OfficeMsoPresetTextureType.Id
            ' Written to the accessor and flagged resolved in the same two steps as the integer
            ' results, so the handle and the constants leave the accessor in the same state.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for msoTextureBlueTissuePaper. It and the six classes after it each map one texture
''' name to a fixed integer under the preset texture subject, each with its own Id and value.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoTextureBlueTissuePaperResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Static))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoTextureBlueTissuePaper"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetTextureType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msopresettexture.msotexturebluetissuepaper"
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
            MyBase.New("noparam", attributes, OfficeMsoPresetTextureType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 17, independent of scope, context and accessor contents.
            Dim result As Result = IntegerType.Result(17)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for msoTextureBouquet.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoTextureBouquetResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Static))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoTextureBouquet"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetTextureType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msopresettexture.msotexturebouquet"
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
            MyBase.New("noparam", attributes, OfficeMsoPresetTextureType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 20, the second-largest texture value after Cork's 21.
            Dim result As Result = IntegerType.Result(20)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for msoTextureBrownMarble.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoTextureBrownMarbleResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Static))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoTextureBrownMarble"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetTextureType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msopresettexture.msotexturebrownmarble"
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
            MyBase.New("noparam", attributes, OfficeMsoPresetTextureType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 11; the values do not follow the order of the classes in the source.
            Dim result As Result = IntegerType.Result(11)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for msoTextureCanvas. Its value 2 matches msoTextEffectShapeStop; the two are kept
''' apart only by their subject type ids and Ids.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoTextureCanvasResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Static))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoTextureCanvas"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetTextureType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msopresettexture.msotexturecanvas"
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
            MyBase.New("noparam", attributes, OfficeMsoPresetTextureType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Value 2, the smallest non-negative texture constant in the file.
            Dim result As Result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for msoTextureCork.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoTextureCorkResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Static))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoTextureCork"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetTextureType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msopresettexture.msotexturecork"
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
            MyBase.New("noparam", attributes, OfficeMsoPresetTextureType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 21, the largest texture value here. It equals msoTextEffectShapeWave1's
            ' value, but that resolver has a different subject type.
            Dim result As Result = IntegerType.Result(21)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for msoTextureDenim.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoTextureDenimResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Static))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoTextureDenim"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetTextureType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msopresettexture.msotexturedenim"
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
            MyBase.New("noparam", attributes, OfficeMsoPresetTextureType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 3, next above Canvas's 2.
            Dim result As Result = IntegerType.Result(3)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for msoTextureFishFossil, the last class in the file. Adding another texture means
''' another class like this one with its own Name, Id and value, and the same subject type id in
''' both SubjectTypeIds and the action's base constructor.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoTextureFishFossilResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Static))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoTextureFishFossil"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPresetTextureType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msopresettexture.msotexturefishfossil"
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
            MyBase.New("noparam", attributes, OfficeMsoPresetTextureType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Same zero-argument check as every action in the document; the accessor's other
            ' contents are not examined.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 7. All eight integers under this subject are distinct, so no two texture
            ' names yield the same value.
            Dim result As Result = IntegerType.Result(7)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


#End Region
