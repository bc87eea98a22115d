' Resolves the xlConnectionTypeWEB constant on a connection-type subject into an integer result
' built from xlConnectionType.xlConnectionTypeWEB. The subject id matches the result type of
' XlConnectionTypeResolver, which chains the two. InitializeMetadata registers a single
' parameterless action. CanHandle accepts only parameterless access, and Execute writes the
' integer back onto the accessor.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
    Public Class xlConnectionTypeWEBResolver
        Inherits AbstractExcelResolver

        Protected Overrides Sub InitializeMetadata()

            ' A single action carries both flags, combined with Or; its subject and result ids
            ' must stay in step with SubjectTypeIds and ResultTypeIds.
            Dim actNoParams = New action_noparam(ResolverActionAttributes.FactoryProperty Or ResolverActionAttributes.InstanceProperty)
            _actions.Add(actNoParams)
        End Sub

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "xlConnectionTypeWEB"
            End Get
        End Property

        Public Overrides ReadOnly Property ResultTypeIds() As String
            Get
                Return IntegerType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property SubjectTypeIds() As String
            Get
                Return ExcelXlConnectionTypeType.Id
            End Get
        End Property

        ''' <summary>
        ''' Built from the parent id excel.xlconnectiontype plus the lowercase member name; TypeId
        ''' returns the same string.
        ''' </summary>
        Public Shared ReadOnly Property Id() As String
            Get
                Return "excel.xlconnectiontype.xlconnectiontypeweb"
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
                MyBase.New("noparam", attributes, ExcelXlConnectionTypeType.Id, IntegerType.Id)
            End Sub

            ''' <summary>
            ''' Returns True only when the accessor reports no parameters, so a call such as
            ''' xlConnectionTypeWEB(1) is left to other actions.
            ''' </summary>
            Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                If accessor.Has0Params Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' The value comes straight from the enum member, with nothing read from scope or
            ''' context; result is set first, then resolved, and the stored object is returned.
            ''' </summary>
            Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                Dim res = IntegerType.Result(xlConnectionType.xlConnectionTypeWEB)
                accessor.result = res
                accessor.resolved = True
                Return accessor.result
            End Function
        End Class
    End Class
