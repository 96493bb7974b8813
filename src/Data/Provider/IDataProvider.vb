' Contract for a menu data source: load, save, back up, and return the menu.
Namespace Data.Provider
    Public Interface IDataProvider

        Function GetMenu() As peldeVio.Data.Mnu.MenuComponent

        Sub Load()
        Sub Save()
        Sub MakeBackUp()
        Sub ClearBackUp()
        
    End Interface
End Namespace
