/*
 * Graph orientation and chart kinds; 3D variants use codes from 30 upward.
 */
namespace WFM70
{
	public enum AlignType
	{
		HORIZONTAL_ALIGN = 0,
		VERTICAL_ALIGN = 1,
	}

	public enum GraphType
	{
		BAR_GRAPH = 0,
		LINE_GRAPH = 1,
		PIE_GRAPH = 2,
		BAR_GRAPH_3D = 30,
		LINE_GRAPH_3D = 31,
		PIE_GRAPH_3D = 32,
	}
}
