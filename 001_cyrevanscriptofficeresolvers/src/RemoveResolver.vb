' Provides a script element named "Remove" that runs on an Office file-types, new-file,
' search-folders or user-permission value and calls that object's Remove member with the script's
' arguments. Each nested action is tied to one subject type. CanHandle matches the type id of the
' previous element's result. Execute takes that result's object, converts each accessor parameter
' with ScriptUtils.ParseAccessorParam, makes the call and records the outcome on the accessor.
' InitializeMetadata builds one instance of each action with its parameter descriptions, and the
' closing properties list the same subject and result types as comma-joined ids.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract, so a
''' composition container can find it without a direct reference.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class RemoveResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The base constructor receives the subject key, the attributes, the subject type id this
    ''' action accepts, and EmptyType.Id as its declared result type.
    ''' </summary>
    Public Class action_filetypes_remove
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("filetypes", attributes, OfficeFileTypesType.Id, EmptyType.Id)
        End Sub
        ''' <summary>
        ''' The element is accepted only when the value just before it in the chain carries
        ''' OfficeFileTypesType.Id, the same id given to the base constructor.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeFileTypesType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The previous element's result object is the collection being changed, and its Remove
            ' member gets the single converted Index argument.
            Dim subject = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            subject.Remove(param1)
            ' Whatever Remove returns is dropped, and an empty result is reported to match
            ' EmptyType.Id. Setting resolved marks the accessor as done.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' Reports the Boolean returned by the new-file object's Remove call, matching the
    ''' BooleanType.Id declared as its result type.
    ''' </summary>
    Public Class action_newfile_remove
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("newfile", attributes, OfficeNewFileType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeNewFileType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The branch is picked by how many arguments the script supplied, from FileName alone
            ' up to FileName, Section, DisplayName and Action. For example, two arguments run the
            ' second branch and call Remove(param1, param2).
            If accessor.Has1Params() Then
                Dim subject = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim val = subject.Remove(param1)
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            ElseIf accessor.Has2Params() Then
                Dim subject = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim val = subject.Remove(param1, param2)
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            ElseIf accessor.Has3Params() Then
                Dim subject = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim val = subject.Remove(param1, param2, param3)
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            ElseIf accessor.Has4Params() Then
                Dim subject = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim val = subject.Remove(param1, param2, param3, param4)
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            End If
            ' When no branch matches, result and resolved are left untouched here, so the
            ' accessor's existing result is returned.
            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' Follows the file-types action, keyed on OfficeSearchFoldersType.Id: one Index argument, the
    ''' return value of Remove ignored, and an empty result.
    ''' </summary>
    Public Class action_searchfolders_remove
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("searchfolders", attributes, OfficeSearchFoldersType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSearchFoldersType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            subject.Remove(param1)
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' The user-permission Remove takes no arguments, so no accessor parameter is read.
    ''' </summary>
    Public Class action_userpermission_remove
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("userpermission", attributes, OfficeUserPermissionType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeUserPermissionType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            subject.Remove()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' MEF builds the exported part through this parameterless constructor.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Registers one action per subject type. Parameters are added in the same order Execute passes
    ''' them to Remove.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        'filetypes.remove(Index)
        Dim action_filetypes_remove = New action_filetypes_remove(0)
        Dim action_filetypes_remove_param1 = New ElementResolverParameter("Index", IntegerType.Id, False)
        action_filetypes_remove.Add(action_filetypes_remove_param1)
        _actions.Add(action_filetypes_remove)

        'newfile.remove(FileName,[Section],[DisplayName],[Action])
        Dim action_newfile_remove = New action_newfile_remove(0)
        Dim action_newfile_remove_param1 = New ElementResolverParameter("FileName", StringType.Id, False)
        action_newfile_remove.Add(action_newfile_remove_param1)
        ' Section, DisplayName and Action are typed ObjectType, so any script value fits those
        ' slots. FileName expects StringType.Id.
        Dim action_newfile_remove_param2 = New ElementResolverParameter("Section", ObjectType.Id, False)
        action_newfile_remove.Add(action_newfile_remove_param2)
        Dim action_newfile_remove_param3 = New ElementResolverParameter("DisplayName", ObjectType.Id, False)
        action_newfile_remove.Add(action_newfile_remove_param3)
        Dim action_newfile_remove_param4 = New ElementResolverParameter("Action", ObjectType.Id, False)
        action_newfile_remove.Add(action_newfile_remove_param4)
        _actions.Add(action_newfile_remove)

        'searchfolders.remove(Index)
        Dim action_searchfolders_remove = New action_searchfolders_remove(0)
        Dim action_searchfolders_remove_param1 = New ElementResolverParameter("Index", IntegerType.Id, False)
        action_searchfolders_remove.Add(action_searchfolders_remove_param1)
        _actions.Add(action_searchfolders_remove)

        'userpermission.remove()
        Dim action_userpermission_remove = New action_userpermission_remove(0)
        ' No parameters are added, matching the argument-free Remove call.
        _actions.Add(action_userpermission_remove)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Remove"
        End Get
    End Property

    ''' <summary>
    ''' Joins the four subject type ids, one per action, with commas and no spaces.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeFileTypesType.Id + "," + OfficeNewFileType.Id + "," + OfficeSearchFoldersType.Id + "," + OfficeUserPermissionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Boolean comes from the new-file action and Empty from the other three.
            Return BooleanType.Id + "," + EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id is available without an instance. TypeId returns the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.remove"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return RemoveResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "remove"
        End Get
    End Property

End Class
