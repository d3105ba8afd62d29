/*
 * Forwards element queries and commands to MTAlgorithms, deciding on each call which of two shared
 * MTSolverCodeHandler instances supplies the element array, name index, signal values, simulation
 * time and submodel map. Init builds the shared solver code and a handler on first use, then
 * registers each submodel's solver code. Reset drops both handlers, so the next Init starts over.
 * Every instance method picks its handler with one test: the handler chosen by !isInUpdateModel,
 * except that context 1 always selects the Instance(true) handler. Outcomes come back through the
 * out MTResult parameter, which MTAlgorithms fills.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Siemens.Simit.CS.CSAPI;
using Siemens.Simit.MT.Runtime;

namespace Siemens.Simit.MT
{
	//! the static one is used when interfacing from the foundation
	public class MTCodeStatic : MTSolverCode
	{

	/// <summary>
	/// Puts a placeholder element with Id -1 into slot 0 of the handler chosen by !isInUpdateModel,
	/// which is why MTImage.Save starts its element loop at 1. The element array must already
	/// exist, and Init creates it just before calling this. The selector here must match the one in
	/// Init, or the placeholder would land in the other handler.
	/// </summary>
	static void InitElements0()
	{	
	(MTSolverCodeHandler.Instance(!isInUpdateModel).MTElement as MTElement[])[0] = new MTElement();
	(MTSolverCodeHandler.Instance(!isInUpdateModel).MTElement as MTElement[])[0].Id = -1;
	}

		/// <summary>
		/// Registers solver code c under submodel number s. Only the first call after a Reset
		/// creates the handler, so SVI keeps the signals of the first c registered, and later calls
		/// only add to Submodel2SolverCode. Dictionary.Add throws ArgumentException when s is
		/// already present, so each submodel can be initialised once per Reset.
		/// </summary>
		internal static void Init(int s,SolverCode c)
		{
			// The shared solver code is created once and reused for every later submodel until
			// Reset sets it back to null.
			if (MTSolverCodeHandler.SolverCode == null)
			{
				MTSolverCodeHandler.SolverCode = new MTCodeStatic();
			}
			if (MTSolverCodeHandler.Instance(!isInUpdateModel)==null)
			{
				MTSolverCodeHandler.Instance(!isInUpdateModel,new MTSolverCodeHandler());
				// Until that replacement, the only slot holds the placeholder element set up by
				// InitElements0.
				MTSolverCodeHandler.Instance(!isInUpdateModel).MTElement = new MTElement[1]; // length will be override later
				MTSolverCodeHandler.Instance(!isInUpdateModel).Name2MTElement = new Dictionary<string,MTElement>();
				MTSolverCodeHandler.Instance(!isInUpdateModel).Submodel2SolverCode = new Dictionary<int,SolverCode>();
				MTSolverCodeHandler.Instance(!isInUpdateModel).SVI = c.signals;
				// SimTime starts at 0 and is later passed to GetObjectByType.
				MTSolverCodeHandler.Instance(!isInUpdateModel).SimTime = 0;
				InitElements0();
			}
			// This runs on every call, including the first, so the submodel that triggered
			// creation of the handler is registered too.
			MTSolverCodeHandler.Instance(!isInUpdateModel).Submodel2SolverCode.Add(s,c);
		}
		/// <summary>
		/// Clears the parallel-update flag, both handler instances and the shared solver code. The
		/// next Init therefore rebuilds the handler with a fresh element array, empty maps and
		/// SimTime 0.
		/// </summary>
		internal static void Reset()
		{
			MTSolverCode.IsInUpdateModelRunningParallel = false;
			MTSolverCodeHandler.Instance(true,null);
			MTSolverCodeHandler.Instance(false,null);
			MTSolverCodeHandler.SolverCode = null;
		}


	/// <summary>
	/// Name lookups search the selected handler's Name2MTElement dictionary. The Y-position,
	/// IsPlaced and GetObjectByName methods below use the same call shape.
	/// </summary>
	public override double GetXPositionAbsByName(int context, out Siemens.Simit.CS.CSAPI.MTResult mtResult,string name)
	{
    // The selector is true outside an update, and also during one when context is 1. Example: with
    // isInUpdateModel true and context 0 the selector is false, so the Instance(false) handler is
    // read; with context 1 it is true.
    return MTAlgorithms.GetXPositionAbsByName(ref mtResult,this,name,(MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).Name2MTElement as Dictionary<string,MTElement>));
	}

	public override double GetYPositionAbsByName(int context, out Siemens.Simit.CS.CSAPI.MTResult mtResult,string name)
	{
    return MTAlgorithms.GetYPositionAbsByName(ref mtResult,this,name,(MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).Name2MTElement as Dictionary<string,MTElement>));
	}

	public override bool IsPlaced(int context, out Siemens.Simit.CS.CSAPI.MTResult mtResult,string name)
	{
    return MTAlgorithms.IsPlaced(ref mtResult,this,name,(MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).Name2MTElement as Dictionary<string,MTElement>));
	}

	public override long GetObjectByName(int context, out Siemens.Simit.CS.CSAPI.MTResult mtResult,string name)
	{
		return MTAlgorithms.GetObjectByName(ref mtResult,this,name,(MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).Name2MTElement as Dictionary<string,MTElement>));
	}

	/// <summary>
	/// Unlike the other name lookups, this one also hands over the selected handler's SimTime.
	/// </summary>
	public override long GetObjectByType(int context, out Siemens.Simit.CS.CSAPI.MTResult mtResult,string name,string storage)
	{
    return MTAlgorithms.GetObjectByType(ref mtResult,this,name,storage,(MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).Name2MTElement as Dictionary<string,MTElement>),(MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).SimTime));
	}



	/// <summary>
	/// Value getters and setters address an element by id. They pass along the element array, SVI
	/// and Submodel2SolverCode, reading all three from the same handler for the call, and forward
	/// property unchanged.
	/// </summary>
	public override bool GetBinaryValue(int context, out Siemens.Simit.CS.CSAPI.MTResult mtResult,long id,string property)
	{
	return MTAlgorithms.GetBinaryValue(ref mtResult,this,id,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).MTElement as MTElement[],MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).SVI,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).Submodel2SolverCode, property);
	}

	public override double GetAnalogValue(int context, out Siemens.Simit.CS.CSAPI.MTResult mtResult,long id,string property)
	{
	return MTAlgorithms.GetAnalogValue(ref mtResult,this,id,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).MTElement as MTElement[],MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).SVI,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).Submodel2SolverCode, property);
	}

	public override long GetIntegerValue(int context, out Siemens.Simit.CS.CSAPI.MTResult mtResult,long id,string property)
	{
	return MTAlgorithms.GetIntegerValue(ref mtResult,this,id,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).MTElement as MTElement[],MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).SVI,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).Submodel2SolverCode, property);
	}

	public override byte GetByteValue(int context, out Siemens.Simit.CS.CSAPI.MTResult mtResult,long id,string property)
	{
	return MTAlgorithms.GetByteValue(ref mtResult,this,id,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).MTElement as MTElement[],MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).SVI,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).Submodel2SolverCode, property);
	}

	/// <summary>
	/// The offsets and lengths go unchanged to MTAlgorithms.GetByteArray, which does any range
	/// handling. The target pointer must stay valid until the call returns.
	/// </summary>
	public override unsafe void GetByteArray(int context, out Siemens.Simit.CS.CSAPI.MTResult mtResult,long id,string property,int sourceOffset,byte* target,int targetOffset,int length,int targetLength)
	{
	MTAlgorithms.GetByteArray(ref mtResult,this,id,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).MTElement as MTElement[],MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).SVI,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).Submodel2SolverCode, property,sourceOffset,target,targetOffset,length,targetLength);
	}
	

	public override void SetBinaryValue(int context, out Siemens.Simit.CS.CSAPI.MTResult mtResult,long id,string property,bool value)
	{
	MTAlgorithms.SetBinaryValue(ref mtResult,this,id,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).MTElement as MTElement[],MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).SVI,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).Submodel2SolverCode, property,value);
	}

	public override void SetAnalogValue(int context, out Siemens.Simit.CS.CSAPI.MTResult mtResult,long id,string property,double value)
	{
	MTAlgorithms.SetAnalogValue(ref mtResult,this,id,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).MTElement as MTElement[],MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).SVI,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).Submodel2SolverCode, property,value);
	}

	public override void SetIntegerValue(int context, out Siemens.Simit.CS.CSAPI.MTResult mtResult,long id,string property,long value)
	{
	MTAlgorithms.SetIntegerValue(ref mtResult,this,id,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).MTElement as MTElement[],MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).SVI,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).Submodel2SolverCode, property,value);
	}


	public override void SetByteValue(int context, out Siemens.Simit.CS.CSAPI.MTResult mtResult,long id,string property,byte value)
	{
	MTAlgorithms.SetByteValue(ref mtResult,this,id,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).MTElement as MTElement[],MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).SVI,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).Submodel2SolverCode, property,value);
	}


	/// <summary>
	/// This mirrors GetByteArray with the raw pointer as the source. targetOffset comes before the
	/// pointer, and sourceOffset, length and sourceLength follow it, in the order
	/// MTAlgorithms.SetByteArray takes them.
	/// </summary>
	public override unsafe void SetByteArray(int context, out Siemens.Simit.CS.CSAPI.MTResult mtResult,long id,string property,int targetOffset,byte* source,int sourceOffset,int length,int sourceLength)
	{
    MTAlgorithms.SetByteArray(ref mtResult,this,id,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).MTElement as MTElement[],MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).SVI,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).Submodel2SolverCode, property,targetOffset,source,sourceOffset,length,sourceLength);
	}

	/// <summary>
	/// From here on, the geometry and state methods pass only the element array, not SVI or the
	/// submodel map.
	/// </summary>
	public override void Restore (int context, out Siemens.Simit.CS.CSAPI.MTResult mtResult,long id,bool hold)
	{
		MTAlgorithms.Restore(ref mtResult,  this,id, hold, MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).MTElement as MTElement[]);
	}

	public override void SetPosition (int context, out Siemens.Simit.CS.CSAPI.MTResult mtResult, long id, double x, double y)
	{
		MTAlgorithms.SetPosition(ref mtResult,  this,id,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).MTElement as MTElement[],x,y);
	}

	public override void SetAbsolutePosition (int context, out Siemens.Simit.CS.CSAPI.MTResult mtResult, long id, double p)
	{
		MTAlgorithms.SetAbsolutePosition(ref mtResult,  this,id,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).MTElement as MTElement[], p);
	}

	public override void SetHoldup (int context, out Siemens.Simit.CS.CSAPI.MTResult mtResult, long id, bool front, bool rear)
	{
		MTAlgorithms.SetHoldup(ref mtResult,  this,id,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).MTElement as MTElement[],front,rear);
	}

	public override void SetAngle (int context, out Siemens.Simit.CS.CSAPI.MTResult mtResult, long id,int angle)
	{
		MTAlgorithms.SetAngle(ref mtResult, this,id,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).MTElement as MTElement[],angle);
	}

	public override void AddAngle (int context, out Siemens.Simit.CS.CSAPI.MTResult mtResult, long id, int angle)
	{
		MTAlgorithms.AddAngle(ref mtResult,  this,id,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).MTElement as MTElement[],angle);
	}

	public override int GetAngle(int context, out Siemens.Simit.CS.CSAPI.MTResult mtResult,long id)
	{
		return MTAlgorithms.GetAngle(ref mtResult,  this,id,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).MTElement as MTElement[]);
	}

	public override double GetWidth(int context, out Siemens.Simit.CS.CSAPI.MTResult mtResult,long id)
	{
		return MTAlgorithms.GetWidth(ref mtResult,  this,id,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).MTElement as MTElement[]);
	}

	public override double GetHeight(int context, out Siemens.Simit.CS.CSAPI.MTResult mtResult,long id)
	{
		return MTAlgorithms.GetHeight(ref mtResult,  this,id,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).MTElement as MTElement[]);
	}

	public override double GetDepth(int context, out Siemens.Simit.CS.CSAPI.MTResult mtResult,long id)
	{
		return MTAlgorithms.GetDepth(ref mtResult,  this,id,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).MTElement as MTElement[]);
	}

	public override void SetWidth(int context, out Siemens.Simit.CS.CSAPI.MTResult mtResult, long id, double value)
	{
		MTAlgorithms.SetWidth(ref mtResult,  this,id,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).MTElement as MTElement[],value);
	}

	public override void SetHeight(int context, out Siemens.Simit.CS.CSAPI.MTResult mtResult, long id, double value)
	{
		MTAlgorithms.SetHeight(ref mtResult,  this,id,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).MTElement as MTElement[],value);
	}

	public override void SetDepth(int context, out Siemens.Simit.CS.CSAPI.MTResult mtResult, long id, double value)
	{
		MTAlgorithms.SetDepth(ref mtResult,  this,id,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).MTElement as MTElement[],value);
	}

	public override double GetSensorRange(int context, out Siemens.Simit.CS.CSAPI.MTResult mtResult, long id)
	{
		return MTAlgorithms.GetSensorRange(ref mtResult,  this,id,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).MTElement as MTElement[]);
	}

	public override double GetSpeed(int context, out Siemens.Simit.CS.CSAPI.MTResult mtResult, long id)
	{
		return MTAlgorithms.GetSpeed(ref mtResult,  this,id,MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).MTElement as MTElement[]);
	}


	/// <summary>
	/// Ignores the selection rule and dumps both handlers: Instance(true) is labelled current and
	/// Instance(false) new. When a handler is null, a line saying so is printed instead.
	/// </summary>
	public override void DEBUGDumpElements()
	{
	if(MTSolverCodeHandler.Instance(true)==null)
	{
	Console.WriteLine("ELEMENTS : no current");
	}
	else
	{
	MTAlgorithms.DEBUGDumpElements(MTSolverCodeHandler.Instance(true).MTElement as MTElement[]);
	}
	if(MTSolverCodeHandler.Instance(false)==null)
	{
	Console.WriteLine("ELEMENTS : no new");
	}
	else
	{
	MTAlgorithms.DEBUGDumpElements(MTSolverCodeHandler.Instance(false).MTElement as MTElement[]);
	}
	}

	/// <summary>
	/// Every out value, including nbrComponents and askAgain, comes straight from
	/// MTAlgorithms.SimMTGetComponents, run over the selected handler's elements for the given
	/// diagram.
	/// </summary>
	public override void SimMTGetComponents (int context, 
		long diagram, 
		out int nbrComponents,
		out int[] objectID, 
		out long[] location, 
		out double[] x, 
		out double[] y,
		out double[] width,
		out double[] height,
		out double[] depth,
		out int[] angle,
		out bool askAgain)
	{
		MTAlgorithms.SimMTGetComponents(this,
			MTSolverCodeHandler.Instance(!isInUpdateModel||context==1).MTElement as MTElement[],
			diagram,
			out nbrComponents, 
			out objectID, 
			out location, 
			out x, 
			out y,
			out width,
			out height,
			out depth,
			out angle,
			out askAgain);
	}


	/// <summary>
	/// Only the first solver code in Submodel2SolverCode's enumeration order receives the message,
	/// because the break ends the loop after one call. With no submodel registered, nothing is
	/// shown.
	/// </summary>
	public override void ShowError(int context, string message)
	{
	foreach (int i in (MTSolverCodeHandler.Instance(!isInUpdateModel || context == 1).Submodel2SolverCode as Dictionary<int, SolverCode>).Keys)
	{
	SolverCode code =(MTSolverCodeHandler.Instance(!isInUpdateModel || context == 1).Submodel2SolverCode as Dictionary<int, SolverCode>)[i];
		code.ShowError(message);
		break;
	}
	}
	/// <summary>
	/// Same single-recipient rule as ShowError: only the first registered solver code is called.
	/// </summary>
	public override void ShowWarning(int context, string message)
	{
	foreach (int i in (MTSolverCodeHandler.Instance(!isInUpdateModel || context == 1).Submodel2SolverCode as Dictionary<int, SolverCode>).Keys)
	{
	SolverCode code =(MTSolverCodeHandler.Instance(!isInUpdateModel || context == 1).Submodel2SolverCode as Dictionary<int, SolverCode>)[i];
		code.ShowWarning(message);
		break;
	}
	}
	/// <summary>
	/// Same single-recipient rule as ShowError; an empty submodel map means the message is dropped.
	/// </summary>
	public override void ShowMessage(int context, string message)
	{
	foreach (int i in (MTSolverCodeHandler.Instance(!isInUpdateModel || context == 1).Submodel2SolverCode as Dictionary<int, SolverCode>).Keys)
	{
	SolverCode code =(MTSolverCodeHandler.Instance(!isInUpdateModel || context == 1).Submodel2SolverCode as Dictionary<int, SolverCode>)[i];
		code.ShowMessage(message);
		break;
	}
	}
	}
}
