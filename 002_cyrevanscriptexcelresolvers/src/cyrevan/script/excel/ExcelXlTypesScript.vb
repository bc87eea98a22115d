' Declares result types for the scripting layer, one per Excel enumeration, each exported through
' MEF under the IResultType contract so that a composition container can discover it. Every class
' keeps a fixed identifier string in a shared Id property and reports that same string through the
' overridden TypeId. Each one also flags itself as an enum type and gives a display Name. The
' shared Result function wraps any value in a new Result and stamps it with that Id, which is how
' a value becomes linked to one of these types. IsTypeFor only forwards to
' AbstractExcelResultType, so the matching logic sits in the base class.
Imports cyrevan.script.excel.resolvers
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Namespace Global.cyrevan.script.excel

        ''' <summary>
        ''' Exported under the IResultType contract rather than under its own class, so a container
        ''' importing that contract receives this type together with the other Excel types here. The
        ''' trailing underscore continues the attribute onto the class line.
        ''' </summary>
        <Export(GetType(IResultType))> _
        Public Class ExcelXlSortOrderType
            Inherits AbstractExcelResultType
    
            ''' <summary>
            ''' Shared, so the identifier can be read without an instance. It is "excel." followed
            ''' by the lowercased enum name, so XlSortOrder gives "excel.xlsortorder".
            ''' </summary>
            Public Shared ReadOnly Property Id() As String
                Get
                    Return "excel.xlsortorder"
                End Get
            End Property
    
            ''' <summary>
            ''' Returns the shared Id instead of its own literal, so an instance's TypeId and the
            ''' tag that Result writes always hold the same string.
            ''' </summary>
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        Return "Excel XlSortOrder"
        End Get
        End Property
    
            ''' <summary>
            ''' Wraps o in a new Result whose first constructor argument is Nothing. o is passed on
            ''' without any check, so a Nothing value is wrapped as well.
            ''' </summary>
            Public Shared Function Result(ByVal o As Object) As Result
                Dim r As Result = New Result(Nothing, o)
                r.TypeId = Id
                Return r
            End Function
    
        ''' <summary>
        ''' Adds nothing to the inherited check: for any obj the answer is whatever
        ''' AbstractExcelResultType.IsTypeFor returns.
        ''' </summary>
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        ''' <summary>
        ''' Same shape as the sort order type above. Only the Id and Name literals tell the two
        ''' apart.
        ''' </summary>
        <Export(GetType(IResultType))> _
        Public Class ExcelXlSortOrientationType
            Inherits AbstractExcelResultType
    
            ''' <summary>
            ''' "excel.xlsortorientation" and the Name "Excel XlSortOrientation" are written out
            ''' separately. Nothing derives one from the other, so editing one leaves the other as
            ''' it was.
            ''' </summary>
            Public Shared ReadOnly Property Id() As String
                Get
                    Return "excel.xlsortorientation"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    Return Id
                End Get
            End Property
    
            ''' <summary>
            ''' Fixed True: the type reports itself as an enum type whatever value is later wrapped
            ''' by Result.
            ''' </summary>
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        Return "Excel XlSortOrientation"
        End Get
        End Property
    
            ''' <summary>
            ''' Shared factory, so callers can tag a value with this type's Id without first getting
            ''' the exported instance from a container.
            ''' </summary>
            Public Shared Function Result(ByVal o As Object) As Result
                Dim r As Result = New Result(Nothing, o)
                r.TypeId = Id
                Return r
            End Function
    
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        ''' <summary>
        ''' Type class for the identifier "excel.xlsorttype". Its members hold no state, so every
        ''' instance behaves the same.
        ''' </summary>
        <Export(GetType(IResultType))> _
        Public Class ExcelXlSortTypeType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    ' XlSortType lowercased after the "excel." prefix gives this literal. The Id
                    ' keeps only the one Type ending that the enum name has.
                    Return "excel.xlsorttype"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        Return "Excel XlSortType"
        End Get
        End Property
    
            Public Shared Function Result(ByVal o As Object) As Result
                Dim r As Result = New Result(Nothing, o)
                ' Assigned after the constructor has run, so the returned Result carries this
                ' class's Id as its TypeId.
                r.TypeId = Id
                Return r
            End Function
    
        ''' <summary>
        ''' Kept as an override only to call MyBase. Without it the inherited check would run with
        ''' the same outcome.
        ''' </summary>
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        ''' <summary>
        ''' No fields are declared, so each instance a container creates answers the same way. Every
        ''' member returns a constant or forwards to the base.
        ''' </summary>
        <Export(GetType(IResultType))> _
        Public Class ExcelXlSourceTypeType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    Return "excel.xlsourcetype"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        ' Display text is "Excel " plus the enum name in its own casing, giving "Excel
        ' XlSourceType". Id uses the lowercased "excel.xlsourcetype" instead.
        Return "Excel XlSourceType"
        End Get
        End Property
    
            Public Shared Function Result(ByVal o As Object) As Result
                Dim r As Result = New Result(Nothing, o)
                r.TypeId = Id
                ' A new Result is returned on each call. Two calls with the same o give two
                ' separate objects that carry the same TypeId.
                Return r
            End Function
    
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        ''' <summary>
        ''' Exported for the "excel.xlspeakdirection" identifier. No constructor is declared, so the
        ''' container relies on the implicit parameterless one.
        ''' </summary>
        <Export(GetType(IResultType))> _
        Public Class ExcelXlSpeakDirectionType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    Return "excel.xlspeakdirection"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    ' Forwarding to Id keeps a single literal per class. Editing the Id getter
                    ' changes both this TypeId and every tag that Result writes from then on.
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        Return "Excel XlSpeakDirection"
        End Get
        End Property
    
            Public Shared Function Result(ByVal o As Object) As Result
                Dim r As Result = New Result(Nothing, o)
                r.TypeId = Id
                Return r
            End Function
    
        ''' <summary>
        ''' Delegates fully. This type has no matching rule of its own beyond what the base class
        ''' applies.
        ''' </summary>
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        ''' <summary>
        ''' Type for "excel.xlspecialcellsvalue". It is exported like its neighbours, so it is found
        ''' through the shared IResultType contract.
        ''' </summary>
        <Export(GetType(IResultType))> _
        Public Class ExcelXlSpecialCellsValueType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    ' XlSpecialCellsValue becomes "excel.xlspecialcellsvalue". The camel-case word
                    ' boundaries of the enum name are not kept in the Id.
                    Return "excel.xlspecialcellsvalue"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        Return "Excel XlSpecialCellsValue"
        End Get
        End Property
    
            Public Shared Function Result(ByVal o As Object) As Result
                ' The first constructor argument is Nothing in every call from this factory. Among
                ' its inputs, only the wrapped o varies between the results it builds.
                Dim r As Result = New Result(Nothing, o)
                r.TypeId = Id
                Return r
            End Function
    
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        ''' <summary>
        ''' Exported type whose Id is "excel.xlstdcolorscale" and whose Name is "Excel
        ''' XlStdColorScale".
        ''' </summary>
        <Export(GetType(IResultType))> _
        Public Class ExcelXlStdColorScaleType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    Return "excel.xlstdcolorscale"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    ' Constant True. The flag describes this type itself and does not look at any
                    ' object passed to Result.
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        Return "Excel XlStdColorScale"
        End Get
        End Property
    
            Public Shared Function Result(ByVal o As Object) As Result
                Dim r As Result = New Result(Nothing, o)
                ' Reads the shared Id, so a value tagged here matches the TypeId that an instance
                ' of this class reports.
                r.TypeId = Id
                Return r
            End Function
    
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        ''' <summary>
        ''' Its Id "excel.xlsubscribetoformat" is what separates values tagged by this type from
        ''' those tagged by the other types here.
        ''' </summary>
        <Export(GetType(IResultType))> _
        Public Class ExcelXlSubscribeToFormatType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    Return "excel.xlsubscribetoformat"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    ' Instance view of the shared Id. Code that holds this object through its base
                    ' type reaches the identifier through this override.
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        Return "Excel XlSubscribeToFormat"
        End Get
        End Property
    
            ''' <summary>
            ''' The factory does no conversion. o is handed to the Result constructor unchanged,
            ''' whatever its runtime type.
            ''' </summary>
            Public Shared Function Result(ByVal o As Object) As Result
                Dim r As Result = New Result(Nothing, o)
                r.TypeId = Id
                Return r
            End Function
    
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        ''' <summary>
        ''' Id "excel.xlsubtototallocationtype" and Name "Excel XlSubtototalLocationType" follow the
        ''' same prefix and casing pattern as the other types.
        ''' </summary>
        <Export(GetType(IResultType))> _
        Public Class ExcelXlSubtototalLocationTypeType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    Return "excel.xlsubtototallocationtype"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    Return Id
                End Get
            End Property
    
            ''' <summary>
            ''' Returns True, like every type in this file; none of them sets the flag differently.
            ''' </summary>
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        Return "Excel XlSubtototalLocationType"
        End Get
        End Property
    
            Public Shared Function Result(ByVal o As Object) As Result
                ' Nothing goes in as the first argument and o as the second. TypeId is then set
                ' from Id rather than passed to the constructor.
                Dim r As Result = New Result(Nothing, o)
                r.TypeId = Id
                Return r
            End Function
    
        ''' <summary>
        ''' Same delegation as the other types: the result depends entirely on the base
        ''' implementation.
        ''' </summary>
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        ''' <summary>
        ''' Type for "excel.xlsummarycolumn", exported under IResultType like the rest.
        ''' </summary>
        <Export(GetType(IResultType))> _
        Public Class ExcelXlSummaryColumnType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    Return "excel.xlsummarycolumn"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    ' Because this reads Id, the shared property and the instance property cannot
                    ' disagree for this type.
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        ' The label "Excel XlSummaryColumn" only describes the type. The Id, not this Name, is
        ' what Result writes into TypeId.
        Return "Excel XlSummaryColumn"
        End Get
        End Property
    
            ''' <summary>
            ''' Example: Result(v) yields a Result tagged "excel.xlsummarycolumn" that was built
            ''' from Nothing and v.
            ''' </summary>
            Public Shared Function Result(ByVal o As Object) As Result
                Dim r As Result = New Result(Nothing, o)
                r.TypeId = Id
                Return r
            End Function
    
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        <Export(GetType(IResultType))> _
        Public Class ExcelXlSummaryReportTypeType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    ' XlSummaryReportType lowercased after "excel." gives
                    ' "excel.xlsummaryreporttype". The class name adds a further Type suffix that
                    ' the Id does not carry.
                    Return "excel.xlsummaryreporttype"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        Return "Excel XlSummaryReportType"
        End Get
        End Property
    
            Public Shared Function Result(ByVal o As Object) As Result
                Dim r As Result = New Result(Nothing, o)
                r.TypeId = Id
                ' The Result is handed back with no further changes once its TypeId is set.
                Return r
            End Function
    
        ''' <summary>
        ''' The base class decides membership. This override passes obj through and returns that
        ''' answer untouched.
        ''' </summary>
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        ''' <summary>
        ''' Type for "excel.xlsummaryrow". It is paired by name with the summary column type above
        ''' but does not depend on it in code.
        ''' </summary>
        <Export(GetType(IResultType))> _
        Public Class ExcelXlSummaryRowType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    Return "excel.xlsummaryrow"
                End Get
            End Property
    
            ''' <summary>
            ''' Must keep returning Id so that this type and the values tagged by its factory name
            ''' the same identifier.
            ''' </summary>
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        Return "Excel XlSummaryRow"
        End Get
        End Property
    
            ''' <summary>
            ''' Needs no instance, because it reads only the shared Id and its argument and so
            ''' cannot depend on per-instance data.
            ''' </summary>
            Public Shared Function Result(ByVal o As Object) As Result
                Dim r As Result = New Result(Nothing, o)
                r.TypeId = Id
                Return r
            End Function
    
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        <Export(GetType(IResultType))> _
        Public Class ExcelXlTableStyleElementTypeType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    ' Lowercased XlTableStyleElementType after the prefix. As with every Id here,
                    ' the literal is fixed at compile time.
                    Return "excel.xltablestyleelementtype"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        ' The Name "Excel XlTableStyleElementType" keeps the single Type ending of the enum name,
        ' unlike the class name.
        Return "Excel XlTableStyleElementType"
        End Get
        End Property
    
            Public Shared Function Result(ByVal o As Object) As Result
                Dim r As Result = New Result(Nothing, o)
                r.TypeId = Id
                Return r
            End Function
    
        ''' <summary>
        ''' Inherited behavior only; there is no extra condition for table style element values.
        ''' </summary>
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        ''' <summary>
        ''' Type for "excel.xltabposition", with the same members and behavior pattern as the
        ''' surrounding classes.
        ''' </summary>
        <Export(GetType(IResultType))> _
        Public Class ExcelXlTabPositionType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    Return "excel.xltabposition"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    ' This property and the factory below both read Id, so "excel.xltabposition"
                    ' has one place to edit.
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        Return "Excel XlTabPosition"
        End Get
        End Property
    
            Public Shared Function Result(ByVal o As Object) As Result
                ' Tagging happens after construction. A Result built elsewhere with the same value
                ' would not carry this Id unless it is set there too.
                Dim r As Result = New Result(Nothing, o)
                r.TypeId = Id
                Return r
            End Function
    
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        <Export(GetType(IResultType))> _
        Public Class ExcelXlTextParsingTypeType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    ' XlTextParsingType gives "excel.xltextparsingtype" once the prefix is added
                    ' and the name is lowercased.
                    Return "excel.xltextparsingtype"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        Return "Excel XlTextParsingType"
        End Get
        End Property
    
            Public Shared Function Result(ByVal o As Object) As Result
                ' Constructed with Nothing first and the caller's o second. What the constructor
                ' does with those arguments belongs to Result itself.
                Dim r As Result = New Result(Nothing, o)
                r.TypeId = Id
                Return r
            End Function
    
        ''' <summary>
        ''' Delegates to the base class, like each IsTypeFor in the file.
        ''' </summary>
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        ''' <summary>
        ''' Exported type identified by "excel.xltextqualifier".
        ''' </summary>
        <Export(GetType(IResultType))> _
        Public Class ExcelXlTextQualifierType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    Return "excel.xltextqualifier"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        ' Text shown for the type. It is independent of Id, so changing it does not affect how
        ' values are tagged.
        Return "Excel XlTextQualifier"
        End Get
        End Property
    
            ''' <summary>
            ''' Example: Result(x) returns a Result whose TypeId is "excel.xltextqualifier" and
            ''' whose second constructor argument was x.
            ''' </summary>
            Public Shared Function Result(ByVal o As Object) As Result
                Dim r As Result = New Result(Nothing, o)
                r.TypeId = Id
                Return r
            End Function
    
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        <Export(GetType(IResultType))> _
        Public Class ExcelXlTextVisualLayoutTypeType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    ' "excel.xltextvisuallayouttype" drops the class's extra Type suffix, just as
                    ' the other TypeType classes do.
                    Return "excel.xltextvisuallayouttype"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    ' Enum flag is constant, so the answer is the same before and after any values
                    ' are tagged.
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        Return "Excel XlTextVisualLayoutType"
        End Get
        End Property
    
            Public Shared Function Result(ByVal o As Object) As Result
                Dim r As Result = New Result(Nothing, o)
                r.TypeId = Id
                Return r
            End Function
    
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        ' No override logic of its own; the base class check applies unchanged.
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        <Export(GetType(IResultType))> _
        Public Class ExcelXlThemeColorType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    ' Example of the Id pattern: XlThemeColor gives "excel.xlthemecolor".
                    Return "excel.xlthemecolor"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        Return "Excel XlThemeColor"
        End Get
        End Property
    
            Public Shared Function Result(ByVal o As Object) As Result
                Dim r As Result = New Result(Nothing, o)
                ' Sets the tag that ties the wrapped value to the theme color type.
                r.TypeId = Id
                Return r
            End Function
    
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        ''' <summary>
        ''' Type for "excel.xlthemefont". It sits next to the theme color type but shares no code
        ''' with it beyond the common base class.
        ''' </summary>
        <Export(GetType(IResultType))> _
        Public Class ExcelXlThemeFontType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    Return "excel.xlthemefont"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        Return "Excel XlThemeFont"
        End Get
        End Property
    
            Public Shared Function Result(ByVal o As Object) As Result
                ' Fresh Result per call, with Nothing as its first constructor argument.
                Dim r As Result = New Result(Nothing, o)
                r.TypeId = Id
                Return r
            End Function
    
        ''' <summary>
        ''' Returns the inherited answer unchanged.
        ''' </summary>
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        <Export(GetType(IResultType))> _
        Public Class ExcelXlThreadModeType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    ' XlThreadMode lowercased after the prefix: "excel.xlthreadmode".
                    Return "excel.xlthreadmode"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    ' Returns the same string as the shared Id on every access.
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        Return "Excel XlThreadMode"
        End Get
        End Property
    
            Public Shared Function Result(ByVal o As Object) As Result
                ' After this assignment, the Result carries "excel.xlthreadmode" as its TypeId.
                Dim r As Result = New Result(Nothing, o)
                r.TypeId = Id
                Return r
            End Function
    
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        ''' <summary>
        ''' First of three tick-related types, identified by "excel.xlticklabelorientation",
        ''' "excel.xlticklabelposition" and "excel.xltickmark". Each is a separate export.
        ''' </summary>
        <Export(GetType(IResultType))> _
        Public Class ExcelXlTickLabelOrientationType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    ' XlTickLabelOrientation gives "excel.xlticklabelorientation".
                    Return "excel.xlticklabelorientation"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        Return "Excel XlTickLabelOrientation"
        End Get
        End Property
    
            Public Shared Function Result(ByVal o As Object) As Result
                ' o is not inspected; any object, including Nothing, is wrapped.
                Dim r As Result = New Result(Nothing, o)
                r.TypeId = Id
                Return r
            End Function
    
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        <Export(GetType(IResultType))> _
        Public Class ExcelXlTickLabelPositionType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    ' The Id differs from the orientation type's only in its last word, so both
                    ' literals must stay distinct for the two types to be told apart.
                    Return "excel.xlticklabelposition"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        ' Display counterpart of "excel.xlticklabelposition".
        Return "Excel XlTickLabelPosition"
        End Get
        End Property
    
            Public Shared Function Result(ByVal o As Object) As Result
                Dim r As Result = New Result(Nothing, o)
                r.TypeId = Id
                Return r
            End Function
    
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        <Export(GetType(IResultType))> _
        Public Class ExcelXlTickMarkType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    ' XlTickMark lowercased after the prefix gives "excel.xltickmark".
                    Return "excel.xltickmark"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        Return "Excel XlTickMark"
        End Get
        End Property
    
            Public Shared Function Result(ByVal o As Object) As Result
                ' New Result around o. The first argument stays Nothing, as in every factory here.
                Dim r As Result = New Result(Nothing, o)
                r.TypeId = Id
                Return r
            End Function
    
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        ''' <summary>
        ''' Type for "excel.xltimeperiods", exported under IResultType.
        ''' </summary>
        <Export(GetType(IResultType))> _
        Public Class ExcelXlTimePeriodsType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    Return "excel.xltimeperiods"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        ' The Name keeps the enum's casing, "Excel XlTimePeriods", while Id is fully lowercase.
        Return "Excel XlTimePeriods"
        End Get
        End Property
    
            Public Shared Function Result(ByVal o As Object) As Result
                Dim r As Result = New Result(Nothing, o)
                r.TypeId = Id
                Return r
            End Function
    
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        ' Delegates to AbstractExcelResultType without adding a rule of its own.
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        <Export(GetType(IResultType))> _
        Public Class ExcelXlTimeUnitType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    ' XlTimeUnit gives "excel.xltimeunit".
                    Return "excel.xltimeunit"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        Return "Excel XlTimeUnit"
        End Get
        End Property
    
            Public Shared Function Result(ByVal o As Object) As Result
                Dim r As Result = New Result(Nothing, o)
                ' The tag comes from the shared Id, so it matches what an exported instance
                ' reports through TypeId.
                r.TypeId = Id
                Return r
            End Function
    
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        ''' <summary>
        ''' Type for "excel.xltoolbarprotection". It holds no state and answers every member with a
        ''' constant or a base call.
        ''' </summary>
        <Export(GetType(IResultType))> _
        Public Class ExcelXlToolbarProtectionType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    Return "excel.xltoolbarprotection"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    ' True, as for every type here.
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        Return "Excel XlToolbarProtection"
        End Get
        End Property
    
            Public Shared Function Result(ByVal o As Object) As Result
                Dim r As Result = New Result(Nothing, o)
                r.TypeId = Id
                ' Returns the tagged Result. The caller owns the new object.
                Return r
            End Function
    
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        <Export(GetType(IResultType))> _
        Public Class ExcelXlTopBottomType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    ' XlTopBottom gives "excel.xltopbottom" after lowercasing.
                    Return "excel.xltopbottom"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        Return "Excel XlTopBottom"
        End Get
        End Property
    
            Public Shared Function Result(ByVal o As Object) As Result
                Dim r As Result = New Result(Nothing, o)
                ' Assigns this type's Id to the new Result's TypeId.
                r.TypeId = Id
                Return r
            End Function
    
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        ' The base class answer is returned unchanged.
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        ''' <summary>
        ''' Type for "excel.xltotalscalculation", with the same member set as the types above.
        ''' </summary>
        <Export(GetType(IResultType))> _
        Public Class ExcelXlTotalsCalculationType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    Return "excel.xltotalscalculation"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        ' Label text only. Values are matched by Id, not by this Name.
        Return "Excel XlTotalsCalculation"
        End Get
        End Property
    
            Public Shared Function Result(ByVal o As Object) As Result
                Dim r As Result = New Result(Nothing, o)
                r.TypeId = Id
                Return r
            End Function
    
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        <Export(GetType(IResultType))> _
        Public Class ExcelXlTrendlineTypeType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    ' XlTrendlineType gives "excel.xltrendlinetype". As with the other TypeType
                    ' classes, the Id carries a single Type ending.
                    Return "excel.xltrendlinetype"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        Return "Excel XlTrendlineType"
        End Get
        End Property
    
            Public Shared Function Result(ByVal o As Object) As Result
                ' o is handed over as the second constructor argument, with Nothing as the first.
                Dim r As Result = New Result(Nothing, o)
                r.TypeId = Id
                Return r
            End Function
    
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        ''' <summary>
        ''' Type for "excel.xlunderlinestyle", exported so that the container can list it among the
        ''' IResultType parts.
        ''' </summary>
        <Export(GetType(IResultType))> _
        Public Class ExcelXlUnderlineStyleType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    Return "excel.xlunderlinestyle"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    ' Same string as the shared Id, so lookups by either give the same identifier.
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        Return "Excel XlUnderlineStyle"
        End Get
        End Property
    
            Public Shared Function Result(ByVal o As Object) As Result
                Dim r As Result = New Result(Nothing, o)
                r.TypeId = Id
                Return r
            End Function
    
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        <Export(GetType(IResultType))> _
        Public Class ExcelXlUpdateLinksType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    ' XlUpdateLinks gives "excel.xlupdatelinks".
                    Return "excel.xlupdatelinks"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        Return "Excel XlUpdateLinks"
        End Get
        End Property
    
            Public Shared Function Result(ByVal o As Object) As Result
                Dim r As Result = New Result(Nothing, o)
                ' The tag is applied after construction, as in every factory in the file.
                r.TypeId = Id
                Return r
            End Function
    
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        <Export(GetType(IResultType))> _
        Public Class ExcelXlVAlignType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    ' The capital A inside XlVAlign is lowercased along with the rest, giving
                    ' "excel.xlvalign".
                    Return "excel.xlvalign"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        ' The Name keeps the capital letters: "Excel XlVAlign".
        Return "Excel XlVAlign"
        End Get
        End Property
    
            Public Shared Function Result(ByVal o As Object) As Result
                Dim r As Result = New Result(Nothing, o)
                r.TypeId = Id
                Return r
            End Function
    
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
        <Export(GetType(IResultType))> _
        Public Class ExcelXlWBATemplateType
            Inherits AbstractExcelResultType
    
            Public Shared ReadOnly Property Id() As String
                Get
                    ' The all-capital run in XlWBATemplate is lowercased too, giving
                    ' "excel.xlwbatemplate".
                    Return "excel.xlwbatemplate"
                End Get
            End Property
    
            Public Overrides ReadOnly Property TypeId() As String
                Get
                    Return Id
                End Get
            End Property
    
            Public Overrides ReadOnly Property IsEnumType() As Boolean
                Get
                    Return True
                End Get
            End Property
    
        Public Overrides ReadOnly Property Name() As String
        Get
        Return "Excel XlWBATemplate"
        End Get
        End Property
    
            Public Shared Function Result(ByVal o As Object) As Result
                Dim r As Result = New Result(Nothing, o)
                ' Tags the Result with "excel.xlwbatemplate" before it is returned.
                r.TypeId = Id
                Return r
            End Function
    
        Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        ' Inherited check with no additions, the same as the other types in this file.
        Return MyBase.IsTypeFor(obj)
        End Function
    
        End Class
    
End Namespace
