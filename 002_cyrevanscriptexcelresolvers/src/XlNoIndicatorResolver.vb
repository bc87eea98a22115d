' Resolves the xlNoIndicator constant on a comment-display-mode subject into an integer built from
' xlCommentDisplayMode.xlNoIndicator. Its subject type is ExcelXlCommentDisplayModeType, which it
' shares with xlCommentIndicatorOnlyResolver. MEF exports the class as an IElementResolver.
' InitializeMetadata registers a single parameterless action, which CanHandle gates and Execute
' completes.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
    Public Class xlNoIndicatorResolver
        Inherits AbstractExcelResolver

        Protected Overrides Sub InitializeMetadata()

            ' One action carries both FactoryProperty and InstanceProperty, merged with Or.
            Dim actNoParams = New action_noparam(ResolverActionAttributes.FactoryProperty Or ResolverActionAttributes.InstanceProperty)
            _actions.Add(actNoParams)
        End Sub

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "xlNoIndicator"
            End Get
        End Property

        Public Overrides ReadOnly Property ResultTypeIds() As String
            Get
                Return IntegerType.Id
            End Get
        End Property

        ''' <summary>
        ''' Ties this constant to values of the comment-display-mode type; the action's base
        ''' constructor repeats this id.
        ''' </summary>
        Public Overrides ReadOnly Property SubjectTypeIds() As String
            Get
                Return ExcelXlCommentDisplayModeType.Id
            End Get
        End Property

        ''' <summary>
        ''' The prefix excel.xlcommentdisplaymode is shared with the other comment-display-mode
        ''' member, and the lowercase name follows it.
        ''' </summary>
        Public Shared ReadOnly Property Id() As String
            Get
                Return "excel.xlcommentdisplaymode.xlnoindicator"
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
                MyBase.New("noparam", attributes, ExcelXlCommentDisplayModeType.Id, IntegerType.Id)
            End Sub

            ''' <summary>
            ''' Accepts only parameterless access; Has0Params alone decides.
            ''' </summary>
            Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                If accessor.Has0Params Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' The number is taken from the enum member, so it matches whatever
            ''' xlCommentDisplayMode defines; result is stored, then resolved is set, then the
            ''' stored object is returned.
            ''' </summary>
            Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                Dim res = IntegerType.Result(xlCommentDisplayMode.xlNoIndicator)
                accessor.result = res
                accessor.resolved = True
                Return accessor.result
            End Function
        End Class
    End Class
