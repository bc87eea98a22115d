' Exports, through MEF, a resolver that takes an Excel pivot table and gives back an Excel range.
' InitializeMetadata builds a single action holding a DataField parameter followed by fourteen
' Field/Item pairs, then adds it to the inherited _actions list. The nested action accepts a call
' only when the previous accessor result is a pivot table. The property overrides carry the same
' pivot-table and range type ids that the action's constructor passes.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))> _
Partial Public Class GetPivotDataResolver
    Inherits AbstractExcelCollectionResolver

    ''' <summary>
    ''' Parameters are added in the order DataField, Field1, Item1, Field2, Item2 through Field14,
    ''' Item14, which is 29 in all. Each one uses ObjectType.Id with the same False flag.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim o As New action_pivottable_getpivotdata(ResolverActionAttributes.None)
        ' DataField is added before any pair, so it always comes first in the action's parameter
        ' list.
        Dim as_data_field As New ElementResolverParameter("DataField", ObjectType.Id, False)
        o.Add(as_data_field)
        ' Each Field name is immediately followed by its Item, so any new pair should copy this
        ' alternating pattern and be added before the action is registered.
        Dim as_field_name As New ElementResolverParameter("Field1", ObjectType.Id, False)
        o.Add(as_field_name)

        Dim as_item_name As New ElementResolverParameter("Item1", ObjectType.Id, False)
        o.Add(as_item_name)

        Dim as_field_name2 As New ElementResolverParameter("Field2", ObjectType.Id, False)
        o.Add(as_field_name2)

        Dim as_item_name2 As New ElementResolverParameter("Item2", ObjectType.Id, False)
        o.Add(as_item_name2)

        Dim as_field_name3 As New ElementResolverParameter("Field3", ObjectType.Id, False)
        o.Add(as_field_name3)

        Dim as_item_name3 As New ElementResolverParameter("Item3", ObjectType.Id, False)
        o.Add(as_item_name3)

        Dim as_field_name4 As New ElementResolverParameter("Field4", ObjectType.Id, False)
        o.Add(as_field_name4)

        Dim as_item_name4 As New ElementResolverParameter("Item4", ObjectType.Id, False)
        o.Add(as_item_name4)
        Dim as_field_name5 As New ElementResolverParameter("Field5", ObjectType.Id, False)
        o.Add(as_field_name5)

        Dim as_item_name5 As New ElementResolverParameter("Item5", ObjectType.Id, False)
        o.Add(as_item_name5)
        Dim as_field_name6 As New ElementResolverParameter("Field6", ObjectType.Id, False)
        o.Add(as_field_name6)

        Dim as_item_name6 As New ElementResolverParameter("Item6", ObjectType.Id, False)
        o.Add(as_item_name6)
        Dim as_field_name7 As New ElementResolverParameter("Field7", ObjectType.Id, False)
        o.Add(as_field_name7)

        Dim as_item_name7 As New ElementResolverParameter("Item7", ObjectType.Id, False)
        o.Add(as_item_name7)
        Dim as_field_name8 As New ElementResolverParameter("Field8", ObjectType.Id, False)
        o.Add(as_field_name8)

        Dim as_item_name8 As New ElementResolverParameter("Item8", ObjectType.Id, False)
        o.Add(as_item_name8)
        Dim as_field_name9 As New ElementResolverParameter("Field9", ObjectType.Id, False)
        o.Add(as_field_name9)

        Dim as_item_name9 As New ElementResolverParameter("Item9", ObjectType.Id, False)
        o.Add(as_item_name9)
        Dim as_field_name10 As New ElementResolverParameter("Field10", ObjectType.Id, False)
        o.Add(as_field_name10)

        Dim as_item_name10 As New ElementResolverParameter("Item10", ObjectType.Id, False)
        o.Add(as_item_name10)

        Dim as_field_name11 As New ElementResolverParameter("Field11", ObjectType.Id, False)
        o.Add(as_field_name11)

        Dim as_item_name11 As New ElementResolverParameter("Item11", ObjectType.Id, False)
        o.Add(as_item_name11)

        Dim as_field_name12 As New ElementResolverParameter("Field12", ObjectType.Id, False)
        o.Add(as_field_name12)

        Dim as_item_name12 As New ElementResolverParameter("Item12", ObjectType.Id, False)
        o.Add(as_item_name12)

        Dim as_field_name13 As New ElementResolverParameter("Field13", ObjectType.Id, False)
        o.Add(as_field_name13)

        Dim as_item_name13 As New ElementResolverParameter("Item13", ObjectType.Id, False)
        o.Add(as_item_name13)

        Dim as_field_name14 As New ElementResolverParameter("Field14", ObjectType.Id, False)
        o.Add(as_field_name14)

        Dim as_item_name14 As New ElementResolverParameter("Item14", ObjectType.Id, False)
        o.Add(as_item_name14)
        ' The action is appended only after all parameters are added, so it is registered
        ' complete.
        _actions.Add(o)
    End Sub

    ''' <summary>
    ''' Name is the label for this resolver, kept separate from the dotted Id string returned by the
    ''' Shared Id property.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "GetPivotData"
        End Get
    End Property

    Partial Public Class action_pivottable_getpivotdata
        Inherits ElementResolverAction

        ''' <summary>
        ''' The constructor passes the "pivottable" label and the caller's attributes, with the
        ''' pivot table as subject type and range as result type. These match SubjectTypeIds and
        ''' ResultTypeIds below.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, _
                        ExcelPivotTableType.Id, _
                        ExcelRangeType.Id)
        End Sub

        ''' <summary>
        ''' The resolver, scope and context arguments are not read, so the decision rests only on
        ''' the accessor.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' accessor.prev must be set here, because its result's TypeId is read directly. Any
            ' other type id, including a range, falls through to False.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If

            Return False

        End Function
    End Class

    ''' <summary>
    ''' Returns one type id and no list, the same pivot table type that the action's constructor
    ''' uses.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property
    ''' <summary>
    ''' The result type is a range, the same type the action's constructor declares.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property
    ''' <summary>
    ''' Id is Shared, so other code can get the resolver's type string without an instance.
    ''' Overloads is needed because a base member has the same name.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "excel.getpivotdata"
        End Get
    End Property
    ''' <summary>
    ''' This returns the Shared Id, so the instance TypeId and the Shared Id always agree.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return GetPivotDataResolver.Id
        End Get
    End Property
    ' Indicates which element images are
    ' used by the resolver if any.
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' This gives one image key for the resolver.
            Return "getpivotdata"
        End Get
    End Property

End Class
