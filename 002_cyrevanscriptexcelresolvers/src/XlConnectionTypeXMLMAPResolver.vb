' Resolves the xlConnectionTypeXMLMAP constant on a connection-type subject into an integer built
' from xlConnectionType.xlConnectionTypeXMLMAP. Because SubjectTypeIds equals the result type of
' XlConnectionTypeResolver, this member is reached through that element. MEF finds the class by
' its IElementResolver export. InitializeMetadata registers the one parameterless action that
' produces the value.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
    Public Class xlConnectionTypeXMLMAPResolver
        Inherits AbstractExcelResolver

        Protected Overrides Sub InitializeMetadata()

            ' Or joins FactoryProperty and InstanceProperty into one attribute value held by this
            ' single action.
            Dim actNoParams = New action_noparam(ResolverActionAttributes.FactoryProperty Or ResolverActionAttributes.InstanceProperty)
            _actions.Add(actNoParams)
        End Sub

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "xlConnectionTypeXMLMAP"
            End Get
        End Property

        ''' <summary>
        ''' The result is typed as integer rather than as the enum, so later steps see a plain
        ''' number.
        ''' </summary>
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

        Public Shared ReadOnly Property Id() As String
            Get
                ' Parent id excel.xlconnectiontype plus the lowercase member name; changing it
                ' breaks the match with TypeId users.
                Return "excel.xlconnectiontype.xlconnectiontypexmlmap"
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
            ''' The parameter count is the only test; the other arguments are not read.
            ''' </summary>
            Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                If accessor.Has0Params Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' The integer follows the enum's definition; the accessor gets the result before being
            ''' marked resolved, and the same object is returned.
            ''' </summary>
            Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                Dim res = IntegerType.Result(xlConnectionType.xlConnectionTypeXMLMAP)
                accessor.result = res
                accessor.resolved = True
                Return accessor.result
            End Function
        End Class
    End Class
