namespace TwinCAT.Mdp
{
	/// <summary> 
	/// ITableType used for Mdp tables. 
	/// </summary>
	public interface ITableType
	{
		/// <summary>
		/// Gets the defined table id of this item.
		/// </summary>
		/// <value>The table identifier.</value>
		byte TableId{get;}
		/// <summary>
		/// Gets the defined area code of this item.
		/// </summary>
		/// <value>The area code.</value>
		byte AreaCode{get;}
	}
}
