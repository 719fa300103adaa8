' Stand-in for the MaterialDesignThemes.Wpf control library: only the members this program uses.
' The default styles of Card and PopupBox live in Themes/Generic.xaml of this assembly.
<Assembly: ThemeInfo(ResourceDictionaryLocation.None, ResourceDictionaryLocation.SourceAssembly)>
