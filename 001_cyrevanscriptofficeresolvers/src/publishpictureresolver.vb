' Exposes PublishPicture as a call on blog-picture-extensibility subjects that returns nothing.
' InitializeMetadata declares six parameters in a fixed order. Execute reads param1 through param6
' in that same order, parses each with ScriptUtils.ParseAccessorParam and passes them by position
' to the native PublishPicture method. The result is always the empty type, so the call yields no
' value for a following link.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.types

<Export(GetType(IElementResolver))> _
Public Class PublishPictureResolver
    Inherits AbstractOfficeResolver
#Region "Actions"
    Class action_iblogpictureextensibility_publishpicture
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' EmptyType.Id as the result type matches ResultTypeIds and the EmptyType.Result value
            ' that Execute produces.
            MyBase.New("iblogpictureextensibility", attributes, OfficeIBlogPictureExtensibilityType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeIBlogPictureExtensibilityType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' There is no isSettingValue branch, so every resolution of this element performs the
        ''' call.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim nativeSubject = accessor.prev.result.Obj

            ' Each paramN index is tied to a position in InitializeMetadata: Account is declared
            ' first and comes from param1, and ImageType is sixth and comes from param6.
            ' Reordering only one of the two lists would shift every later argument.
            Dim account = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim parentWindow = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim document = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim image = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim pictureURI = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim imageType = ScriptUtils.ParseAccessorParam(accessor.param6)

            ' The arguments reach the native method exactly as ParseAccessorParam returned them;
            ' no conversion to the declared types happens here.
            nativeSubject.PublishPicture(account, parentWindow, document, image, pictureURI, imageType)

            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_iblogpictureextensibility_publishpicture(0)
        ' The declared types (string, integer, object) describe each argument, but the Execute
        ' shown does not check them.
        action.Add(New ElementResolverParameter("Account", StringType.Id, False))
        action.Add(New ElementResolverParameter("ParentWindow", IntegerType.Id, False))
        action.Add(New ElementResolverParameter("Document", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Image", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("PictureURI", StringType.Id, False))
        action.Add(New ElementResolverParameter("ImageType", IntegerType.Id, False))
        _actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PublishPicture"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeIBlogPictureExtensibilityType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.publishpicture"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "publishpicture"
        End Get
    End Property
End Class
