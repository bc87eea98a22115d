' Resolves the xlConnectionTypeOLEDB constant on a connection-type subject into an integer built
' from xlConnectionType.xlConnectionTypeOLEDB. The subject id equals the result type of
' XlConnectionTypeResolver, which chains this member to that element. The class is exported to MEF
' as an IElementResolver. InitializeMetadata registers the one parameterless action that sets the
' result.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
    Public Class xlConnectionTypeOLEDBResolver
        Inherits AbstractExcelResolver

        Protected Overrides Sub InitializeMetadata()

            ' A single action carries both flags, combined with Or; it is the only action this
            ' resolver has.
            Dim actNoParams = New action_noparam(ResolverActionAttributes.FactoryProperty Or ResolverActionAttributes.InstanceProperty)
            _actions.Add(actNoParams)
        End Sub

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "xlConnectionTypeOLEDB"
            End Get
        End Property

        Public Overrides ReadOnly Property ResultTypeIds() As String
            Get
                Return IntegerType.Id
            End Get
        End Property

        ''' <summary>
        ''' Links this constant to the connection-type result; the action's base constructor repeats
        ''' this id, so the two must change together.
        ''' </summary>
        Public Overrides ReadOnly Property SubjectTypeIds() As String
            Get
                Return ExcelXlConnectionTypeType.Id
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Last segment differs from the ODBC member's id; the rest is the shared
                ' excel.xlconnectiontype prefix.
                Return "excel.xlconnectiontype.xlconnectiontypeoledb"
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
            ''' Only the absence of parameters is checked; resolver, scope and context are ignored.
            ''' </summary>
            Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                If accessor.Has0Params Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' The number comes from the enum member. The accessor's result is filled before
            ''' resolved is set, and that same stored object is returned.
            ''' </summary>
            Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                Dim res = IntegerType.Result(xlConnectionType.xlConnectionTypeOLEDB)
                accessor.result = res
                accessor.resolved = True
                Return accessor.result
            End Function
        End Class
    End Class
