Imports System.Windows.Controls

''' <summary>
''' Interaction logic for Lists.xaml
''' </summary>
Partial Public Class Lists
    Inherits System.Windows.Controls.UserControl

End Class
