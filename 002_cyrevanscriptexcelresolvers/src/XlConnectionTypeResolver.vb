' Resolves the XlConnectionType element on an Excel subject into a result typed
' ExcelXlConnectionTypeType. That type is the subject of the connection-type constant resolvers,
' such as xlConnectionTypeODBC, xlConnectionTypeOLEDB and xlConnectionTypeWEB. MEF discovers the
' class through its IElementResolver export. InitializeMetadata adds a single parameterless action
' that does the work when the element is accessed.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
    Public Class XlConnectionTypeResolver
        Inherits AbstractExcelResolver

        ''' <summary>
        ''' Flagged StaticProperty, unlike the constant resolvers in this set, which use
        ''' FactoryProperty Or InstanceProperty; subject and result ids match the properties below.
        ''' </summary>
        Protected Overrides Sub InitializeMetadata()

            Dim actNoParams = New action_noparam(ResolverActionAttributes.StaticProperty)
            _actions.Add(actNoParams)
        End Sub

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "XlConnectionType"
            End Get
        End Property

        Public Overrides ReadOnly Property ResultTypeIds() As String
            Get
                Return ExcelXlConnectionTypeType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property SubjectTypeIds() As String
            Get
                Return ExcelType.Id
            End Get
        End Property

        ''' <summary>
        ''' The constant resolvers' ids extend this prefix, for example
        ''' excel.xlconnectiontype.xlconnectiontypeodbc.
        ''' </summary>
        Public Shared ReadOnly Property Id() As String
            Get
                Return "excel.xlconnectiontype"
            End Get
        End Property

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property ImageKeys() As String
            Get
                Return "xlconnectiontype"
            End Get
        End Property

        Public Class action_noparam
            Inherits ElementResolverAction
            Public Sub New(ByVal attributes As ResolverActionAttributes)
                MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlConnectionTypeType.Id)
            End Sub

            ''' <summary>
            ''' Accepts the access only when it carries no parameters, so any argument list makes
            ''' this action decline.
            ''' </summary>
            Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                If accessor.Has0Params Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' Builds a Result that carries only a TypeId, stores it on the accessor, then marks
            ''' the accessor resolved before returning the stored object.
            ''' </summary>
            Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                Dim res As Result = New Result()
                res.TypeId = ExcelXlConnectionTypeType.Id
                accessor.result = res
                accessor.resolved = True
                Return accessor.result
            End Function
        End Class
    End Class
