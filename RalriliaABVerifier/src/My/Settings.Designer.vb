Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator"& _ 
        "", "9.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler= true
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Yellow")>  _
        Public Property StakeColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("StakeColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("StakeColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("White")>  _
        Public Property StakeLabelColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("StakeLabelColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("StakeLabelColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("S1")>  _
        Public Property ShallowBreakPoint1() As String
            Get
                Return CType(Me("ShallowBreakPoint1"),String)
            End Get
            Set
                Me("ShallowBreakPoint1") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("S2")>  _
        Public Property ShallowBreakPoint2() As String
            Get
                Return CType(Me("ShallowBreakPoint2"),String)
            End Get
            Set
                Me("ShallowBreakPoint2") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Blue")>  _
        Public Property ShallowBreakColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("ShallowBreakColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("ShallowBreakColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("White")>  _
        Public Property ShallowBreakLabel() As Global.System.Drawing.Color
            Get
                Return CType(Me("ShallowBreakLabel"),Global.System.Drawing.Color)
            End Get
            Set
                Me("ShallowBreakLabel") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("H1")>  _
        Public Property HopperBreakPoint1() As String
            Get
                Return CType(Me("HopperBreakPoint1"),String)
            End Get
            Set
                Me("HopperBreakPoint1") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("H2")>  _
        Public Property HopperBreakPoint2() As String
            Get
                Return CType(Me("HopperBreakPoint2"),String)
            End Get
            Set
                Me("HopperBreakPoint2") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Magenta")>  _
        Public Property HopperBreakColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("HopperBreakColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("HopperBreakColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("White")>  _
        Public Property HopperBreakLabel() As Global.System.Drawing.Color
            Get
                Return CType(Me("HopperBreakLabel"),Global.System.Drawing.Color)
            End Get
            Set
                Me("HopperBreakLabel") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("PLOT")>  _
        Public Property BreakPointsLayer() As String
            Get
                Return CType(Me("BreakPointsLayer"),String)
            End Get
            Set
                Me("BreakPointsLayer") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("PLOT")>  _
        Public Property DataPointLayer() As String
            Get
                Return CType(Me("DataPointLayer"),String)
            End Get
            Set
                Me("DataPointLayer") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Green")>  _
        Public Property DataPointColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("DataPointColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("DataPointColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("White")>  _
        Public Property DataPointLabel() As Global.System.Drawing.Color
            Get
                Return CType(Me("DataPointLabel"),Global.System.Drawing.Color)
            End Get
            Set
                Me("DataPointLabel") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property DataPointNumberPrefix() As String
            Get
                Return CType(Me("DataPointNumberPrefix"),String)
            End Get
            Set
                Me("DataPointNumberPrefix") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property DataPointStartNumber() As Integer
            Get
                Return CType(Me("DataPointStartNumber"),Integer)
            End Get
            Set
                Me("DataPointStartNumber") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("4")>  _
        Public Property DataPointSize() As Integer
            Get
                Return CType(Me("DataPointSize"),Integer)
            End Get
            Set
                Me("DataPointSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property GotoDataPointsGridOnStartUp() As Boolean
            Get
                Return CType(Me("GotoDataPointsGridOnStartUp"),Boolean)
            End Get
            Set
                Me("GotoDataPointsGridOnStartUp") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property AddStepDimensionAfterConverting() As Boolean
            Get
                Return CType(Me("AddStepDimensionAfterConverting"),Boolean)
            End Get
            Set
                Me("AddStepDimensionAfterConverting") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property RotationAngle() As Single
            Get
                Return CType(Me("RotationAngle"),Single)
            End Get
            Set
                Me("RotationAngle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property MeasuredBy() As String
            Get
                Return CType(Me("MeasuredBy"),String)
            End Get
            Set
                Me("MeasuredBy") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property MeasuredByContact() As String
            Get
                Return CType(Me("MeasuredByContact"),String)
            End Get
            Set
                Me("MeasuredByContact") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property MeasuredByPhone() As String
            Get
                Return CType(Me("MeasuredByPhone"),String)
            End Get
            Set
                Me("MeasuredByPhone") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property MeasuredByEmail() As String
            Get
                Return CType(Me("MeasuredByEmail"),String)
            End Get
            Set
                Me("MeasuredByEmail") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("5")>  _
        Public Property SnapSensitive() As Integer
            Get
                Return CType(Me("SnapSensitive"),Integer)
            End Get
            Set
                Me("SnapSensitive") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("14")>  _
        Public Property SnapPointSize() As Integer
            Get
                Return CType(Me("SnapPointSize"),Integer)
            End Get
            Set
                Me("SnapPointSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property DragSensitive() As Integer
            Get
                Return CType(Me("DragSensitive"),Integer)
            End Get
            Set
                Me("DragSensitive") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property AllowDragPoint() As Boolean
            Get
                Return CType(Me("AllowDragPoint"),Boolean)
            End Get
            Set
                Me("AllowDragPoint") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property SelectionSensitive() As Integer
            Get
                Return CType(Me("SelectionSensitive"),Integer)
            End Get
            Set
                Me("SelectionSensitive") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property SaveAsFilterIndex() As Integer
            Get
                Return CType(Me("SaveAsFilterIndex"),Integer)
            End Get
            Set
                Me("SaveAsFilterIndex") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property OpenFilterIndex() As Integer
            Get
                Return CType(Me("OpenFilterIndex"),Integer)
            End Get
            Set
                Me("OpenFilterIndex") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LastSaveAsFolder() As String
            Get
                Return CType(Me("LastSaveAsFolder"),String)
            End Get
            Set
                Me("LastSaveAsFolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LastOpenFolder() As String
            Get
                Return CType(Me("LastOpenFolder"),String)
            End Get
            Set
                Me("LastOpenFolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property PrintDrawingObjects() As Boolean
            Get
                Return CType(Me("PrintDrawingObjects"),Boolean)
            End Get
            Set
                Me("PrintDrawingObjects") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property PrintGrids() As Boolean
            Get
                Return CType(Me("PrintGrids"),Boolean)
            End Get
            Set
                Me("PrintGrids") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property PrintDimensions() As Boolean
            Get
                Return CType(Me("PrintDimensions"),Boolean)
            End Get
            Set
                Me("PrintDimensions") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property PrintTexts() As Boolean
            Get
                Return CType(Me("PrintTexts"),Boolean)
            End Get
            Set
                Me("PrintTexts") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property PrintTitleBlock() As Boolean
            Get
                Return CType(Me("PrintTitleBlock"),Boolean)
            End Get
            Set
                Me("PrintTitleBlock") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property PrintInColor() As Boolean
            Get
                Return CType(Me("PrintInColor"),Boolean)
            End Get
            Set
                Me("PrintInColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Arial")>  _
        Public Property DefaultTextFontName() As String
            Get
                Return CType(Me("DefaultTextFontName"),String)
            End Get
            Set
                Me("DefaultTextFontName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("11")>  _
        Public Property DefaultTextFontSize() As Single
            Get
                Return CType(Me("DefaultTextFontSize"),Single)
            End Get
            Set
                Me("DefaultTextFontSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Regular")>  _
        Public Property DefaultTextFontStyle() As Global.System.Drawing.FontStyle
            Get
                Return CType(Me("DefaultTextFontStyle"),Global.System.Drawing.FontStyle)
            End Get
            Set
                Me("DefaultTextFontStyle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("White")>  _
        Public Property DefaultTextFontColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("DefaultTextFontColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("DefaultTextFontColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Transparent")>  _
        Public Property DefaultTextBorderColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("DefaultTextBorderColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("DefaultTextBorderColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Black")>  _
        Public Property DefaultTextBackgroundColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("DefaultTextBackgroundColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("DefaultTextBackgroundColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Arial")>  _
        Public Property DefaultDimensionFontName() As String
            Get
                Return CType(Me("DefaultDimensionFontName"),String)
            End Get
            Set
                Me("DefaultDimensionFontName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property DefaultDimensionFontSize() As Single
            Get
                Return CType(Me("DefaultDimensionFontSize"),Single)
            End Get
            Set
                Me("DefaultDimensionFontSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Regular")>  _
        Public Property DefaultDimensionFontStyle() As Global.System.Drawing.FontStyle
            Get
                Return CType(Me("DefaultDimensionFontStyle"),Global.System.Drawing.FontStyle)
            End Get
            Set
                Me("DefaultDimensionFontStyle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("White")>  _
        Public Property DefaultDimensionFontColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("DefaultDimensionFontColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("DefaultDimensionFontColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Transparent")>  _
        Public Property DefaultDimensionBorderColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("DefaultDimensionBorderColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("DefaultDimensionBorderColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Black")>  _
        Public Property DefaultDimensionBackgroundColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("DefaultDimensionBackgroundColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("DefaultDimensionBackgroundColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property DefaultDimensionArrowStyle() As Byte
            Get
                Return CType(Me("DefaultDimensionArrowStyle"),Byte)
            End Get
            Set
                Me("DefaultDimensionArrowStyle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("4")>  _
        Public Property DefaultDimensionArrowSize() As Single
            Get
                Return CType(Me("DefaultDimensionArrowSize"),Single)
            End Get
            Set
                Me("DefaultDimensionArrowSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Chocolate")>  _
        Public Property DefaultDimensionLineColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("DefaultDimensionLineColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("DefaultDimensionLineColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Solid")>  _
        Public Property DefaultDimensionDashStyle() As Global.System.Drawing.Drawing2D.DashStyle
            Get
                Return CType(Me("DefaultDimensionDashStyle"),Global.System.Drawing.Drawing2D.DashStyle)
            End Get
            Set
                Me("DefaultDimensionDashStyle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property DefaultDimensionLineThickness() As Single
            Get
                Return CType(Me("DefaultDimensionLineThickness"),Single)
            End Get
            Set
                Me("DefaultDimensionLineThickness") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Arial")>  _
        Public Property DefaultPerimeterDimensionFontName() As String
            Get
                Return CType(Me("DefaultPerimeterDimensionFontName"),String)
            End Get
            Set
                Me("DefaultPerimeterDimensionFontName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property DefaultPerimeterDimensionFontSize() As Single
            Get
                Return CType(Me("DefaultPerimeterDimensionFontSize"),Single)
            End Get
            Set
                Me("DefaultPerimeterDimensionFontSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Regular")>  _
        Public Property DefaultPerimeterDimensionFontStyle() As Global.System.Drawing.FontStyle
            Get
                Return CType(Me("DefaultPerimeterDimensionFontStyle"),Global.System.Drawing.FontStyle)
            End Get
            Set
                Me("DefaultPerimeterDimensionFontStyle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("White")>  _
        Public Property DefaultPerimeterDimensionFontColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("DefaultPerimeterDimensionFontColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("DefaultPerimeterDimensionFontColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Transparent")>  _
        Public Property DefaultPerimeterDimensionBorderColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("DefaultPerimeterDimensionBorderColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("DefaultPerimeterDimensionBorderColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Black")>  _
        Public Property DefaultPerimeterDimensionBackgroundColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("DefaultPerimeterDimensionBackgroundColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("DefaultPerimeterDimensionBackgroundColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Chocolate")>  _
        Public Property DefaultPerimeterDimensionLineColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("DefaultPerimeterDimensionLineColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("DefaultPerimeterDimensionLineColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Dash")>  _
        Public Property DefaultPerimeterDimensionDashStyle() As Global.System.Drawing.Drawing2D.DashStyle
            Get
                Return CType(Me("DefaultPerimeterDimensionDashStyle"),Global.System.Drawing.Drawing2D.DashStyle)
            End Get
            Set
                Me("DefaultPerimeterDimensionDashStyle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property DefaultPerimeterDimensionLineThickness() As Single
            Get
                Return CType(Me("DefaultPerimeterDimensionLineThickness"),Single)
            End Get
            Set
                Me("DefaultPerimeterDimensionLineThickness") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property DefaultLineStartArrowStyle() As Byte
            Get
                Return CType(Me("DefaultLineStartArrowStyle"),Byte)
            End Get
            Set
                Me("DefaultLineStartArrowStyle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property DefaultLineEndArrowStyle() As Byte
            Get
                Return CType(Me("DefaultLineEndArrowStyle"),Byte)
            End Get
            Set
                Me("DefaultLineEndArrowStyle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("4")>  _
        Public Property DefaultLineArrowSize() As Single
            Get
                Return CType(Me("DefaultLineArrowSize"),Single)
            End Get
            Set
                Me("DefaultLineArrowSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("White")>  _
        Public Property DefaultLineColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("DefaultLineColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("DefaultLineColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Solid")>  _
        Public Property DefaultLineDashStyle() As Global.System.Drawing.Drawing2D.DashStyle
            Get
                Return CType(Me("DefaultLineDashStyle"),Global.System.Drawing.Drawing2D.DashStyle)
            End Get
            Set
                Me("DefaultLineDashStyle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property DefaultLineThickness() As Single
            Get
                Return CType(Me("DefaultLineThickness"),Single)
            End Get
            Set
                Me("DefaultLineThickness") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Arial")>  _
        Public Property DefaultLeaderFontName() As String
            Get
                Return CType(Me("DefaultLeaderFontName"),String)
            End Get
            Set
                Me("DefaultLeaderFontName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property DefaultLeaderFontSize() As Single
            Get
                Return CType(Me("DefaultLeaderFontSize"),Single)
            End Get
            Set
                Me("DefaultLeaderFontSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Regular")>  _
        Public Property DefaultLeaderFontStyle() As Global.System.Drawing.FontStyle
            Get
                Return CType(Me("DefaultLeaderFontStyle"),Global.System.Drawing.FontStyle)
            End Get
            Set
                Me("DefaultLeaderFontStyle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("White")>  _
        Public Property DefaultLeaderFontColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("DefaultLeaderFontColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("DefaultLeaderFontColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Transparent")>  _
        Public Property DefaultLeaderBorderColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("DefaultLeaderBorderColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("DefaultLeaderBorderColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Black")>  _
        Public Property DefaultLeaderBackgroundColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("DefaultLeaderBackgroundColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("DefaultLeaderBackgroundColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property DefaultLeaderStartArrowStyle() As Byte
            Get
                Return CType(Me("DefaultLeaderStartArrowStyle"),Byte)
            End Get
            Set
                Me("DefaultLeaderStartArrowStyle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property DefaultLeaderEndArrowStyle() As Byte
            Get
                Return CType(Me("DefaultLeaderEndArrowStyle"),Byte)
            End Get
            Set
                Me("DefaultLeaderEndArrowStyle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("4")>  _
        Public Property DefaultLeaderArrowSize() As Single
            Get
                Return CType(Me("DefaultLeaderArrowSize"),Single)
            End Get
            Set
                Me("DefaultLeaderArrowSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("White")>  _
        Public Property DefaultLeaderLineColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("DefaultLeaderLineColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("DefaultLeaderLineColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Solid")>  _
        Public Property DefaultLeaderDashStyle() As Global.System.Drawing.Drawing2D.DashStyle
            Get
                Return CType(Me("DefaultLeaderDashStyle"),Global.System.Drawing.Drawing2D.DashStyle)
            End Get
            Set
                Me("DefaultLeaderDashStyle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property DefaultLeaderLineThickness() As Single
            Get
                Return CType(Me("DefaultLeaderLineThickness"),Single)
            End Get
            Set
                Me("DefaultLeaderLineThickness") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("White")>  _
        Public Property DefaultCircleLineColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("DefaultCircleLineColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("DefaultCircleLineColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Solid")>  _
        Public Property DefaultCircleDashStyle() As Global.System.Drawing.Drawing2D.DashStyle
            Get
                Return CType(Me("DefaultCircleDashStyle"),Global.System.Drawing.Drawing2D.DashStyle)
            End Get
            Set
                Me("DefaultCircleDashStyle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property DefaultCircleLineThickness() As Single
            Get
                Return CType(Me("DefaultCircleLineThickness"),Single)
            End Get
            Set
                Me("DefaultCircleLineThickness") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property DefaultCircleCenterMarkSize() As Single
            Get
                Return CType(Me("DefaultCircleCenterMarkSize"),Single)
            End Get
            Set
                Me("DefaultCircleCenterMarkSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("White")>  _
        Public Property DefaultRectangleLineColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("DefaultRectangleLineColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("DefaultRectangleLineColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Solid")>  _
        Public Property DefaultRectangleDashStyle() As Global.System.Drawing.Drawing2D.DashStyle
            Get
                Return CType(Me("DefaultRectangleDashStyle"),Global.System.Drawing.Drawing2D.DashStyle)
            End Get
            Set
                Me("DefaultRectangleDashStyle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property DefaultRectangleLineThickness() As Single
            Get
                Return CType(Me("DefaultRectangleLineThickness"),Single)
            End Get
            Set
                Me("DefaultRectangleLineThickness") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Gray")>  _
        Public Property DefaultGridLineColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("DefaultGridLineColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("DefaultGridLineColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Dash")>  _
        Public Property DefaultGridDashStyle() As Global.System.Drawing.Drawing2D.DashStyle
            Get
                Return CType(Me("DefaultGridDashStyle"),Global.System.Drawing.Drawing2D.DashStyle)
            End Get
            Set
                Me("DefaultGridDashStyle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property DefaultGridLineThickness() As Single
            Get
                Return CType(Me("DefaultGridLineThickness"),Single)
            End Get
            Set
                Me("DefaultGridLineThickness") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("36")>  _
        Public Property DefaultGridSpaceX() As Single
            Get
                Return CType(Me("DefaultGridSpaceX"),Single)
            End Get
            Set
                Me("DefaultGridSpaceX") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("36")>  _
        Public Property DefaultGridSpaceY() As Single
            Get
                Return CType(Me("DefaultGridSpaceY"),Single)
            End Get
            Set
                Me("DefaultGridSpaceY") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property NumberOfRecentDocuments() As Byte
            Get
                Return CType(Me("NumberOfRecentDocuments"),Byte)
            End Get
            Set
                Me("NumberOfRecentDocuments") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("A")>  _
        Public Property PrimaryStakeLabel1() As String
            Get
                Return CType(Me("PrimaryStakeLabel1"),String)
            End Get
            Set
                Me("PrimaryStakeLabel1") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("B")>  _
        Public Property PrimaryStakeLabel2() As String
            Get
                Return CType(Me("PrimaryStakeLabel2"),String)
            End Get
            Set
                Me("PrimaryStakeLabel2") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("X")>  _
        Public Property SecondaryStakeLabel1() As String
            Get
                Return CType(Me("SecondaryStakeLabel1"),String)
            End Get
            Set
                Me("SecondaryStakeLabel1") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Y")>  _
        Public Property SecondaryStakeLabel2() As String
            Get
                Return CType(Me("SecondaryStakeLabel2"),String)
            End Get
            Set
                Me("SecondaryStakeLabel2") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AllowDecimalFeet() As Boolean
            Get
                Return CType(Me("AllowDecimalFeet"),Boolean)
            End Get
            Set
                Me("AllowDecimalFeet") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AllowInchesGreaterThan12() As Boolean
            Get
                Return CType(Me("AllowInchesGreaterThan12"),Boolean)
            End Get
            Set
                Me("AllowInchesGreaterThan12") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("uh-oh.wav")>  _
        Public Property InvalidPointSoundFile() As String
            Get
                Return CType(Me("InvalidPointSoundFile"),String)
            End Get
            Set
                Me("InvalidPointSoundFile") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ExportDrawingEntities() As Boolean
            Get
                Return CType(Me("ExportDrawingEntities"),Boolean)
            End Get
            Set
                Me("ExportDrawingEntities") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.Ralrilia.ABVerifier.My.MySettings
            Get
                Return Global.Ralrilia.ABVerifier.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
