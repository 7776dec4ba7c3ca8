// Stands in for the maker's visitor library VisitorsIDBLL: the setting value types the label
// printing screen compares with SettingValueTypeSys. The numbers follow stubs/DAEIOBoard's
// SettingValueTypes, which the data store uses.
namespace VisitorsIDBLL
{
    public enum SettingValueTypes
    {
        None = 0,
        BadgeHistoryImage = 17,
        IDImage = 26
    }
}
