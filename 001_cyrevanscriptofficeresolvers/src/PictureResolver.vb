' Handles Picture on two Office types, each through its own action. For a BulletFormat2 it calls
' Picture with a FileName argument and reports an empty result. For a CommandBarButton it acts as
' a property: it reads the current picture as an object, or assigns a new one and passes the
' button on. InitializeMetadata registers both actions. Each action's CanHandle accepts only its
' own subject type id.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class PictureResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_bulletformat2_picture As New action_bulletformat2_picture( _
             attributes:=ResolverActionAttributes.Default _
        )
        ' FileName is declared only on the bullet action; the command bar button action takes no
        ' arguments.
        action_bulletformat2_picture.Add( _
            New ElementResolverParameter("FileName", cyrevan.script.common.StringType.Id, False) _
        )
        _actions.Add(action_bulletformat2_picture)
        ' The second action goes into the same action list, covering command bar buttons.
        Dim action_commandbarbutton_picture As New action_commandbarbutton_picture( _
             attributes:=ResolverActionAttributes.Default _
        )
        _actions.Add(action_commandbarbutton_picture)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Picture"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Both subject type ids are joined with a comma, BulletFormat2 first and
            ' CommandBarButton second, one per registered action.
            Return OfficeBulletFormat2Type.Id + "," + OfficeCommandBarButtonType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Object is the declared result, matching what the command bar button getter wraps.
            Return cyrevan.script.common.ObjectType.Id
        End Get
    End Property

    Shared ReadOnly Property Id As String
        Get
            Return "office.picture"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "picture"
        End Get
    End Property

    Public Class action_bulletformat2_picture
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The bullet action declares an empty output because its Picture call yields nothing
            ' to chain on.
            MyBase.New("bulletformat2", attributes, OfficeBulletFormat2Type.Id, EmptyType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a BulletFormat2 result is accepted here.
            If accessor.prev.result.TypeId = OfficeBulletFormat2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim sm As Object = accessor.prev.result.Obj

            ' param1 is read without checking how many arguments the script supplied.
            Dim p_FileName As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

            ' Late-bound method call that gives the parsed file name to the bullet format's
            ' Picture.
            sm.Picture(p_FileName)

            ' No value comes back from the call, so the element's result is empty.
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_commandbarbutton_picture
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, cyrevan.script.common.ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a CommandBarButton result is accepted here.
            If accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' An assignment in the script takes the set branch; otherwise the picture is read.
            If accessor.isSettingValue Then
                ' A string value is stripped of surrounding double quotes before it is assigned;
                ' any other value, such as a picture object, is assigned as it is.
                Dim value As Object = accessor.value.AnyVal
                If TypeOf value Is String Then value = ScriptUtils.UndoubleQuotes(CStr(value))
                Dim sm As Object = accessor.prev.result.Obj
                ' The assignment binds at run time, so the value's type is checked by the Office
                ' object rather than by this code.
                sm.Picture = value

                ' After a set, the button itself stays the result so the chain can continue on it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim sm As Object = accessor.prev.result.Obj
                Dim ret = sm.Picture()

                ' The read returns whatever object the button exposes, wrapped as a generic
                ' ObjectType result.
                accessor.result = cyrevan.script.common.ObjectType.Result(ret)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class
