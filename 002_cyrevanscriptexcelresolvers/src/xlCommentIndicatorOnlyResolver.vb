' Resolves the xlCommentIndicatorOnly constant on a comment-display-mode subject into an integer
' built from xlCommentDisplayMode.xlCommentIndicatorOnly. It shares its subject type,
' ExcelXlCommentDisplayModeType, with xlNoIndicatorResolver. The class is exported to MEF as an
' IElementResolver. Its one parameterless action is added in InitializeMetadata and carries out
' the resolution.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
    Public Class xlCommentIndicatorOnlyResolver
        Inherits AbstractExcelResolver

        Protected Overrides Sub InitializeMetadata()

            ' The two attribute flags are combined with Or so the single action holds both.
            Dim actNoParams = New action_noparam(ResolverActionAttributes.FactoryProperty Or ResolverActionAttributes.InstanceProperty)
            _actions.Add(actNoParams)
        End Sub

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "xlCommentIndicatorOnly"
            End Get
        End Property

        ''' <summary>
        ''' Typed as integer, so callers receive a plain number rather than an enum-typed value.
        ''' </summary>
        Public Overrides ReadOnly Property ResultTypeIds() As String
            Get
                Return IntegerType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property SubjectTypeIds() As String
            Get
                Return ExcelXlCommentDisplayModeType.Id
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' The lowercase member name is appended to the excel.xlcommentdisplaymode prefix;
                ' TypeId exposes the same string on instances.
                Return "excel.xlcommentdisplaymode.xlcommentindicatoronly"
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
            ''' Declines any access that supplies parameters; scope, context and resolver are
            ''' ignored.
            ''' </summary>
            Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                If accessor.Has0Params Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' The numeric value comes from the enum member. The accessor's result is filled before
            ''' resolved is set, and the object read back from the accessor is returned.
            ''' </summary>
            Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                Dim res = IntegerType.Result(xlCommentDisplayMode.xlCommentIndicatorOnly)
                accessor.result = res
                accessor.resolved = True
                Return accessor.result
            End Function
        End Class
    End Class
