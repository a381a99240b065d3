/*
 * Handler signature for the pages event, taking sender and event data.
 */
namespace AxFaxmanJr
{

    public delegate void _FaxManJrEvents_PagesEventHandler(object sender, _FaxManJrEvents_PagesEvent e);
}
