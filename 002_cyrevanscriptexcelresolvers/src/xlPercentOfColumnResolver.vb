Imports cyrevan.script.experts
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' MEF export. There is one resolver class per constant.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPercentOfColumnResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the only action this resolver offers; that action checks the call shape and
    ''' produces the fixed value.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Flagged Constant because the output is fixed.
        Dim action As action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        Me._actions.Add(action)
    End Sub
    ''' <summary>
    ''' Id holds the lowercase form of this name, so renaming one without the other makes them
    ''' disagree.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPercentOfColumn"
        End Get
    End Property

    ''' <summary>
    ''' Must match the result type id that the nested action passes to its base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Member of the field-calculation group.
            Return ExcelXlPivotFieldCalculationType.Id
        End Get
    End Property
    ''' <summary>
    ''' Shared so the id can be read without an instance; TypeId returns this same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            ' The lowercased Name appended to the field-calculation group prefix.
            Return "excel.xlpivotfieldcalculation.xlpercentofcolumn"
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
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action is named "noparam", and its subject and result ids repeat SubjectTypeIds
            ' and ResultTypeIds of the outer class.
            MyBase.New("noparam", attributes, ExcelXlPivotFieldCalculationType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Calls with arguments return False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Builds the integer result and stores it on the accessor before returning it.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 7 is one above xlPercentOfRow (6) and one below xlPercentOfTotal (8).
            Dim result As Result = IntegerType.Result(7)
            accessor.result = result
            ' Marks the accessor resolved only after its result is set, so anything reading the
            ' accessor sees both together.
            accessor.resolved = True
            ' Returns the stored value, so the returned object and accessor.result are the same.
            Return accessor.result
        End Function
    End Class
End Class
