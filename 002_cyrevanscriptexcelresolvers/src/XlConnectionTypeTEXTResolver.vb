' Resolves the xlConnectionTypeTEXT constant, read from a value of the connection-type type, into
' an integer result built from xlConnectionType.xlConnectionTypeTEXT. Its subject type is the
' result type of XlConnectionTypeResolver, so a script reaches it as XlConnectionType followed by
' this member. The one no-parameter action registered at initialization accepts the access in
' CanHandle and stores the integer on the accessor in Execute.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
    Public Class xlConnectionTypeTEXTResolver
        Inherits AbstractExcelResolver

        Protected Overrides Sub InitializeMetadata()

            ' Or merges the two attributes into one value, so this single action carries both the
            ' factory-property and the instance-property flag.
            Dim actNoParams = New action_noparam(ResolverActionAttributes.FactoryProperty Or ResolverActionAttributes.InstanceProperty)
            _actions.Add(actNoParams)
        End Sub

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "xlConnectionTypeTEXT"
            End Get
        End Property

        Public Overrides ReadOnly Property ResultTypeIds() As String
            Get
                Return IntegerType.Id
            End Get
        End Property

        ''' <summary>
        ''' Equal to the result type of XlConnectionTypeResolver; this is what ties the constant to
        ''' that element.
        ''' </summary>
        Public Overrides ReadOnly Property SubjectTypeIds() As String
            Get
                Return ExcelXlConnectionTypeType.Id
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                Return "excel.xlconnectiontype.xlconnectiontypetext"
            End Get
        End Property

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        ''' <summary>
        ''' The same image key is used by every other enum-member resolver in this set.
        ''' </summary>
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
            ''' Only Has0Params is checked; scope, context and resolver play no part.
            ''' </summary>
            Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                If accessor.Has0Params Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' The numeric value comes from the enum member itself, so it follows that enum's
            ''' definition; result is stored before resolved is set.
            ''' </summary>
            Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                Dim res = IntegerType.Result(xlConnectionType.xlConnectionTypeTEXT)
                accessor.result = res
                accessor.resolved = True
                Return accessor.result
            End Function
        End Class
    End Class
