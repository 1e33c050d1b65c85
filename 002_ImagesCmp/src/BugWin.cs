// CamWindow comes from the BugWin program and still imports its namespace; nothing of it is used
// here. The camera window's string tables ship in this assembly (Resources/StringTable_*.xaml).
namespace BugWin
{
}
