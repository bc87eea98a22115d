' Calls the UserPicture method of a fill format with a single file argument and returns an empty
' result. InitializeMetadata builds one action and attaches one parameter definition, named
' PictureFile and typed as a string, before registering the action. Its CanHandle accepts only a
' fill format from the previous step. Execute parses the first accessor parameter and passes it to
' the late-bound method call. This is a method call, not a property, so there is no read or write
' branch.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class UserPictureResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        Dim act_fillformat_userpicture As New action_fillformat_userpicture(ResolverActionAttributes.None)
        ' This declares the single string parameter that Execute later reads as accessor.param1;
        ' it must be added before the action goes into _actions.
        act_fillformat_userpicture.Add(New ElementResolverParameter("PictureFile", StringType.Id, False))
        _actions.Add(act_fillformat_userpicture)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "UserPicture"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelFillFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared type id string that TypeId returns.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.userpicture"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return UserPictureResolver.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "userpicture"
        End Get
    End Property

    Public Class action_fillformat_userpicture
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("fillformat", attributes, ExcelFillFormatType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a previous result with the fill format type id is accepted; any other type
            ' gives False.
            If accessor.prev.result.TypeId = ExcelFillFormatType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim sj As Object = accessor.prev.result.Obj
            ' ScriptUtils.ParseAccessorParam turns the first supplied argument into the value
            ' passed to the method; no other parameter is read.
            Dim pval1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

            ' Late-bound method call on the runtime fill format object, made with the single
            ' parsed argument.
            sj.UserPicture(pval1)

            ' The result is EmptyType regardless of what the call does, so the fill format is not
            ' passed on to later steps.
            accessor.result = EmptyType.Result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
