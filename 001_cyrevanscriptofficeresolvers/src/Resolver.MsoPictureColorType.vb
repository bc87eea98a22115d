' Defines three constant resolvers, msoPictureGrayscale, msoPictureMixed and msoPictureWatermark,
' whose subject is a value of OfficeMsoPictureColorTypeType, such as the one
' MsoPictureColorTypeResolver produces. The classes are alike except for Name, Id and the integer
' returned: 2, -2 and 4. Each is exported through MEF as an IElementResolver and registers one
' parameterless action in InitializeMetadata. That action's Execute ignores the subject and writes
' an IntegerType result into the accessor. Each Id extends the parent id
' office.msopicturecolortype with the lowercased constant name, and all three share the image key
' constant.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoPictureGrayscaleResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' GeneralPurpose is passed here, whereas the parent resolver's action uses None, and the
        ' two classes below do the same as this one.
        Dim action As New action_noparam(ResolverActionAttributes.GeneralPurpose)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoPictureGrayscale"
        End Get
    End Property


    ''' <summary>
    ''' This declared result type must agree with the result type given in the action's constructor
    ''' and with the IntegerType value that Execute builds.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return Global.cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is the picture-color-type value, not the Office object, so the name applies to
    ''' the result of MsoPictureColorTypeResolver.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPictureColorTypeType.Id
        End Get
    End Property


    ''' <summary>
    ''' Formed by appending the lowercased name to the parent id office.msopicturecolortype, and
    ''' TypeId returns this same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msopicturecolortype.msopicturegrayscale"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' All three constants share this image key, unlike the parent resolver, which uses its
            ' own.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids here mirror SubjectTypeIds and ResultTypeIds of the
            ' enclosing class, so changing one without the other makes them disagree.
            MyBase.New("noparam", attributes, OfficeMsoPictureColorTypeType.Id, Global.cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' An access that passes any arguments gets False, so the constant is only matched when
            ' it is used without parameters.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Neither the subject value nor the scope is consulted, so the result is the integer 2
            ' every time.
            Dim res As Result = Global.cyrevan.script.common.IntegerType.Result(2)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

<Export(GetType(IElementResolver))>
Public Class msoPictureMixedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.GeneralPurpose)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoPictureMixed"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return Global.cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPictureColorTypeType.Id
        End Get
    End Property


    ''' <summary>
    ''' Same id pattern as the grayscale resolver, ending in msopicturemixed.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msopicturecolortype.msopicturemixed"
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
            MyBase.New("noparam", attributes, OfficeMsoPictureColorTypeType.Id, Global.cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This is the same zero-parameter gate as the other constant actions, with no check on
            ' the subject.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The only difference from the grayscale action is this value, -2.
            Dim res As Result = Global.cyrevan.script.common.IntegerType.Result(-2)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

<Export(GetType(IElementResolver))>
Public Class msoPictureWatermarkResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.GeneralPurpose)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoPictureWatermark"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return Global.cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoPictureColorTypeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            ' Same id pattern again, ending in msopicturewatermark.
            Return "office.msopicturecolortype.msopicturewatermark"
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
            MyBase.New("noparam", attributes, OfficeMsoPictureColorTypeType.Id, Global.cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Again only an access without parameters is accepted.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns 4; as in the other actions, the result is stored on the accessor and flagged
            ' resolved before being returned.
            Dim res As Result = Global.cyrevan.script.common.IntegerType.Result(4)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
