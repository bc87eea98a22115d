' Calls the UserTextured method of a fill format with one file argument and returns an empty
' result. InitializeMetadata creates one action and attaches one parameter definition, named
' TextureFile and typed as a string, before registering the action. Its CanHandle accepts only a
' fill format from the previous step. Execute parses the first accessor parameter and makes a
' late-bound call with it. Because this is a method call, there is no read or write branch.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class UserTexturedResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        Dim act_fillformat_usertextured As New action_fillformat_usertextured(ResolverActionAttributes.None)
        ' This declares the single string parameter that Execute reads as accessor.param1; it is
        ' attached before the action is added to _actions.
        act_fillformat_usertextured.Add(New ElementResolverParameter("TextureFile", StringType.Id, False))
        _actions.Add(act_fillformat_usertextured)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "UserTextured"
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
            Return "excel.usertextured"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return UserTexturedResolver.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "usertextured"
        End Get
    End Property

    Public Class action_fillformat_usertextured
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("fillformat", attributes, ExcelFillFormatType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the fill format type id matches; every other previous result type returns
            ' False.
            If accessor.prev.result.TypeId = ExcelFillFormatType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim sj As Object = accessor.prev.result.Obj
            ' ScriptUtils.ParseAccessorParam converts the first supplied argument into the value
            ' passed to the call; no further parameters are used.
            Dim pval1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

            ' Late-bound method call on the runtime fill format object with the one parsed
            ' argument.
            sj.UserTextured(pval1)

            ' The result is always EmptyType, so nothing from the fill format is passed on to
            ' later steps.
            accessor.result = EmptyType.Result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
