' Once the window finishes initializing, it subscribes a label and its list views to handlers;
' Click events from any button inside a list bubble up to the list, and each list sends them to
' one of two shared click handlers.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input

Partial Public Class StudentInfo
    Inherits Window

#Region "Controls"
#End Region

    Protected Overrides Sub OnInitialized(e As EventArgs)
        ' The base call runs first, so the Initialized event is raised as usual before any
        ' handlers are attached.
        MyBase.OnInitialized(e)

        AddHandler lbl_Student.MouseDoubleClick, New MouseButtonEventHandler(AddressOf lbl_Student_MouseDoubleClick)

        ' Registering ButtonBase.ClickEvent on the list catches Click events from any button
        ' inside it, including GridViewColumnHeader, which derives from ButtonBase.
        lv_CustomList_0.[AddHandler](ButtonBase.ClickEvent, New RoutedEventHandler(AddressOf Listview_Click))
        lv_CustomList_1.[AddHandler](ButtonBase.ClickEvent, New RoutedEventHandler(AddressOf Listview_Click))
        lv_CustomList_2.[AddHandler](ButtonBase.ClickEvent, New RoutedEventHandler(AddressOf Listview_Click))
        lv_CustomList_3.[AddHandler](ButtonBase.ClickEvent, New RoutedEventHandler(AddressOf Listview_Click))

        ' These lists go to ListViewSort_Click rather than Listview_Click.
        lv_AA2sList.[AddHandler](ButtonBase.ClickEvent, New RoutedEventHandler(AddressOf ListViewSort_Click))

        lv_MedsList.[AddHandler](ButtonBase.ClickEvent, New RoutedEventHandler(AddressOf ListViewSort_Click))
        ' The meds list also gets a SelectionChanged handler on top of its click routing.
        AddHandler lv_MedsList.SelectionChanged, New SelectionChangedEventHandler(AddressOf lv_MedsList_SelectionChanged)

        lv_ProcsList.[AddHandler](ButtonBase.ClickEvent, New RoutedEventHandler(AddressOf ListViewSort_Click))

        lv_SignsSymptoms.[AddHandler](ButtonBase.ClickEvent, New RoutedEventHandler(AddressOf Listview_Click))
        lv_ObsrvListHL.[AddHandler](ButtonBase.ClickEvent, New RoutedEventHandler(AddressOf Listview_Click))
        lv_ObsrvListDental.[AddHandler](ButtonBase.ClickEvent, New RoutedEventHandler(AddressOf Listview_Click))
        lv_Visits.[AddHandler](ButtonBase.ClickEvent, New RoutedEventHandler(AddressOf Listview_Click))

        lv_IHPsList.[AddHandler](ButtonBase.ClickEvent, New RoutedEventHandler(AddressOf ListViewSort_Click))
    End Sub

End Class
