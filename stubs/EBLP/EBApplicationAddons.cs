// Stands in for the maker's licence library EBLP: the add-on names the kiosk asks its licence
// about. The licence classes themselves are the kiosk's own (EBApplicationSecurity, EBEncryption);
// nothing here passes a licence check.
namespace EBLP
{
    public enum EBApplicationAddons
    {
        MeetingRoomDisplay = 1
    }
}
