/*
 * Handler signature for the negotiated-parms event, taking sender and event data.
 */
namespace AxFaxmanJr
{

    public delegate void _FaxManJrEvents_NegotiatedParmsEventHandler(object sender, _FaxManJrEvents_NegotiatedParmsEvent e);
}
